' Shows salesperson commission data filtered by branch range, salesperson range, date range and
' two amount fields, either in a Crystal Reports viewer or as an Excel sheet. On load it sets
' captions, clears the inputs, and then applies window state and gradient colours from an XML file
' beside the executable; on closing it writes the current values back into the same entries. Both
' output buttons run in the same order: Validaciones must pass, then ArmarCondicion fills the two
' filter fields that the data call reads. A '*' key in a code box fills that box's Tag, Text and
' description label from MdBuscador, and Enter and the arrow keys move focus around a fixed cycle.
Imports System.IO
Imports System.Data.DataSet
Imports System.Xml
Imports Microsoft.Office.Interop
Imports CrystalDecisions.CrystalReports.Engine
Namespace Stock
Partial Public Class RangoComisionVendedorDesarrollador
    ''' <summary>
    ''' SQL filter fragments rebuilt by ArmarCondicion before each report or export. condicion
    ''' filters on sale dates and condicionDevolucion on return dates, and both carry the same
    ''' salesperson and branch part.
    ''' </summary>
    Dim condicion, condicionDevolucion As String
    ''' <summary>
    ''' Colour names captured from the two colour controls whenever either changes; _Closing writes
    ''' them to the "Color1" and "Color2" entries.
    ''' </summary>
    Private Color1, Color2 As String
    Private tipo As Long
    ''' <summary>
    ''' Holds the data set from the most recent Excel export; the on-screen report passes its data
    ''' set straight to the report instead.
    ''' </summary>
    Private ds As New DataSet

    ''' <summary>
    ''' Repaints so the gradient picks up the new colour at once. Color1 and Color2 stay unset until
    ''' a colour actually changes, and _Closing writes whatever they hold at that point.
    ''' </summary>
    Private Sub ColorChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BottomRightColor.ColorChanged, TopLeftColor.ColorChanged
        Me.Refresh()
        Color1 = TopLeftColor.Color.Name.ToString()
        Color2 = BottomRightColor.Color.Name.ToString()
    End Sub

    ''' <summary>
    ''' Paints a diagonal gradient from TopLeftColor to BottomRightColor over the whole client area.
    ''' If building the brush fails, for example on an empty client rectangle, the Catch leaves the
    ''' background unpainted, and b stays Nothing so Finally skips the dispose.
    ''' </summary>
    Protected Overrides Sub OnPaintBackground(ByVal e As System.Windows.Forms.PaintEventArgs)
        Dim b As Brush
        Try
            b = New System.Drawing.Drawing2D.LinearGradientBrush(Me.ClientRectangle, TopLeftColor.Color, BottomRightColor.Color, System.Drawing.Drawing2D.LinearGradientMode.ForwardDiagonal)
            e.Graphics.FillRectangle(b, Me.ClientRectangle)
        Catch
        Finally
            If Not b Is Nothing Then
                CType(b, System.IDisposable).Dispose()
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Forces a full repaint on resize so the gradient is stretched to the new client rectangle
    ''' rather than only filled into the newly exposed area.
    ''' </summary>
    Private Sub _Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Resize
        Me.Refresh()
    End Sub

    ''' <summary>
    ''' Reads ElriVo.xml from the executable's folder. Under configuration/Usuario, the "add" entry
    ''' whose key equals the form name holds "1" for maximised and anything else for normal. Keys
    ''' ending in "Color1" and "Color2" hold the gradient colour names. A missing file or section
    ''' throws here.
    ''' </summary>
    Private Sub Configuraciones()
        Dim ass As System.Reflection.Assembly = System.Reflection.Assembly.GetExecutingAssembly()
        Dim path As String = ass.Location
        Dim lugar As String = path
        lugar = IO.Path.GetDirectoryName(path)
        Dim filec As System.IO.FileInfo = New System.IO.FileInfo(lugar + "\ElriVo.xml")
        Dim confiDoc As System.Xml.XmlDocument = New XmlDocument()
        confiDoc.Load(filec.FullName)
        Dim igrupo As XmlNode
        For Each igrupo In confiDoc("configuration")("Usuario")
            If igrupo.Name = "add" Then
                If igrupo.Attributes.GetNamedItem("key").Value = Me.Name.ToString Then
                    If igrupo.Attributes.GetNamedItem("value").Value = "1" Then
                        Me.WindowState = FormWindowState.Maximized
                    Else
                        Me.WindowState = FormWindowState.Normal
                    End If
                End If
                If igrupo.Attributes.GetNamedItem("key").Value = Me.Name.ToString + "Color1" Then
                    Me.TopLeftColor.Color = Color.FromName(igrupo.Attributes.GetNamedItem("value").Value.ToString())
                End If
                If igrupo.Attributes.GetNamedItem("key").Value = Me.Name.ToString + "Color2" Then
                    Me.BottomRightColor.Color = Color.FromName(igrupo.Attributes.GetNamedItem("value").Value.ToString())
                End If
            End If
        Next
    End Sub

    ''' <summary>
    ''' Mirrors Configuraciones: it loads the same file and matches the same three keys, then stores
    ''' "1" or "0" for the window state and the colour names held in Color1 and Color2. Entries that
    ''' are not present are not created, so only keys already in the file are updated. The document
    ''' is saved in full even when no key matches.
    ''' </summary>
    Private Sub _Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles MyBase.Closing
        Dim ass As System.Reflection.Assembly = System.Reflection.Assembly.GetExecutingAssembly()
        Dim path As String = ass.Location
        Dim lugar As String = path
        lugar = IO.Path.GetDirectoryName(path)
        Dim filec As System.IO.FileInfo = New System.IO.FileInfo(lugar + "\ElriVo.xml")
        Dim confiDoc As System.Xml.XmlDocument = New XmlDocument()
        confiDoc.Load(filec.FullName)
        Dim igrupo As XmlNode
        For Each igrupo In confiDoc("configuration")("Usuario")
            If igrupo.Name = "add" Then
                If igrupo.Attributes.GetNamedItem("key").Value = Me.Name.ToString Then
                    If Me.WindowState = FormWindowState.Maximized Then
                        igrupo.Attributes.GetNamedItem("value").Value = "1"
                    Else
                        igrupo.Attributes.GetNamedItem("value").Value = "0"
                    End If
                End If
                If igrupo.Attributes.GetNamedItem("key").Value = Me.Name.ToString + "Color1" Then
                    igrupo.Attributes.GetNamedItem("value").Value = Color1
                End If
                If igrupo.Attributes.GetNamedItem("key").Value = Me.Name.ToString + "Color2" Then
                    igrupo.Attributes.GetNamedItem("value").Value = Color2
                End If
            End If
        Next
        confiDoc.Save(filec.FullName)
    End Sub

    ''' <summary>
    ''' Closes the form when Escape (code 27) reaches the form's KeyPress; Texto attaches it with
    ''' AddHandler rather than a Handles clause.
    ''' </summary>
    Private Sub Salir(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        Dim KeyAscii As Short = Asc(e.KeyChar)
        If KeyAscii = 27 Then
            Close()
        End If
    End Sub

    ''' <summary>
    ''' Returns every filter to empty, then sets Fecha2 to today after its reset, so the default
    ''' range runs up to the current date. Clearing MdBuscador.Campo_clave_tablas keeps an earlier
    ''' lookup result from being applied by the next '*' search. Focus goes to TextBox9, the first
    ''' box in the Enter and arrow-key cycle.
    ''' </summary>
    Private Sub Limpiar()
        TextBox1.Text = ""
        TextBox2.Text = ""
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
        Fecha2.Text = Now.ToShortDateString
        MdBuscador.Campo_clave_tablas = 0
        TextBox9.Focus()
    End Sub

    ''' <summary>
    ''' Only TxtMoneda1 gets the decimal count from CANDECIMALESIMPORTE here; TxtMoneda2 keeps
    ''' whatever its own setting is.
    ''' </summary>
    Private Sub Texto()
        Label17.Text = "Desde Sucursal"
        Label19.Text = "Hasta Sucursal"
        Label1.Text = "Desde Vendedor"
        Label3.Text = "Hasta Vendedor"
        Label41.Text = "Desde Fecha"
        Label43.Text = "Hasta Fecha"
        cmdMostrar.Text = "&Mostrar"
        cmdLimpiar.Text = "Li&mpiar"
        TxtMoneda1.TxtMonedaDecimales = CANDECIMALESIMPORTE

        Tool1.SetToolTip(cmdMostrar, "Muestra el Informe en Formato de Impresion")
        Tool1.SetToolTip(cmdLimpiar, "Limpia la pantalla")
        AddHandler Me.KeyPress, AddressOf Salir
    End Sub

    ''' <summary>
    ''' Configuraciones runs last, so the saved window state and colours override anything set while
    ''' captions and defaults are being applied.
    ''' </summary>
    Private Sub _Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Texto()
        Limpiar()
        AsignarEventos(Me)
        Configuraciones()
    End Sub

    ''' <summary>
    ''' ArmarCondicion must run before the report call, because infRangoComisionSupervisor reads
    ''' condicion and condicionDevolucion rather than building them.
    ''' </summary>
    Private Sub cmdMostrar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdMostrar.Click
        If Validaciones() = True Then
            ArmarCondicion()
            infRangoComisionSupervisor()
        End If
    End Sub

    Private Sub cmdLimpiar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdLimpiar.Click
        Limpiar()
    End Sub

    ''' <summary>
    ''' Characters missing from StringCadena are zeroed and then swallowed through e.Handled.
    ''' Because this filter runs first, Enter and '*' only take effect if StringCadena contains
    ''' them. A '*' opens the salesperson lookup, and a nonzero key puts the key in Tag, the number
    ''' in Text and the description in Label2. The '*' itself is never typed into the box.
    ''' </summary>
    Private Sub TextBox1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox1.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        If InStr(StringCadena, Chr(KeyAscii)) = 0 Then KeyAscii = 0
        If KeyAscii = 13 Then
            TextBox2.Focus()
        End If
        If KeyAscii = 42 Then
            Buscar_Tabla("VENDEDOR", "DESVENDEDOR", "CODVENDEDOR", "NUMVENDEDOR", "Buscar Vendedores", "", "", "", "", "", "", "", "", "", "", "", "")
            If MdBuscador.Campo_clave_tablas <> 0 Then
                TextBox1.Tag = MdBuscador.Campo_clave_tablas
                TextBox1.Text = MdBuscador.Campo_numero_tablas
                Label2.Text = MdBuscador.Campo_descripcion_tablas
            End If
            KeyAscii = 0
        End If
        If KeyAscii = 0 Then e.Handled = True
    End Sub

    ''' <summary>
    ''' Same filter and lookup as TextBox1_KeyPress, for the upper salesperson bound; Enter moves on
    ''' to Fecha1.
    ''' </summary>
    Private Sub TextBox2_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox2.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        If InStr(StringCadena, Chr(KeyAscii)) = 0 Then KeyAscii = 0
        If KeyAscii = 13 Then
            Fecha1.Focus()
        End If
        If KeyAscii = 42 Then
            Buscar_Tabla("VENDEDOR", "DESVENDEDOR", "CODVENDEDOR", "NUMVENDEDOR", "Buscar Vendedores", "", "", "", "", "", "", "", "", "", "", "", "")
            If MdBuscador.Campo_clave_tablas <> 0 Then
                TextBox2.Tag = MdBuscador.Campo_clave_tablas
                TextBox2.Text = MdBuscador.Campo_numero_tablas
                Label4.Text = MdBuscador.Campo_descripcion_tablas
            End If
            KeyAscii = 0
        End If

        If KeyAscii = 0 Then e.Handled = True
    End Sub

    Private Sub TextBox3_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        Dim KeyAscii As Short = Asc(e.KeyChar)
        If InStr(StringCadena, Chr(KeyAscii)) = 0 Then KeyAscii = 0
        If KeyAscii = 13 Then cmdMostrar.Focus()
        If KeyAscii = 0 Then e.Handled = True
    End Sub

    ''' <summary>
    ''' Branch lookup for the lower branch bound. A chosen branch fills TextBox9's Tag, Text and
    ''' Label18, and Enter moves to TextBox10.
    ''' </summary>
    Private Sub TextBox9_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox9.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        If InStr(StringCadena, Chr(KeyAscii)) = 0 Then KeyAscii = 0
        If KeyAscii = 13 Then TextBox10.Focus()
        If KeyAscii = 42 Then
            Buscar_Tabla("SUCURSAL", "DESSUCURSAL", "CODSUCURSAL", "NUMSUCURSAL", "Buscar Sucursal", "", "", "", "", "", "", "", "", "", "", "", "")
            If MdBuscador.Campo_clave_tablas <> "0" Then
                TextBox9.Tag = MdBuscador.Campo_clave_tablas
                TextBox9.Text = MdBuscador.Campo_numero_tablas
                Label18.Text = MdBuscador.Campo_descripcion_tablas
            End If
            KeyAscii = 0
        End If
        If KeyAscii = 0 Then e.Handled = True
    End Sub

    ''' <summary>
    ''' Same rules as TextBox9_KeyPress for the upper branch bound, with the Enter and '*' checks
    ''' placed inside the Else branch. Enter moves to TextBox1, which carries the focus cycle from
    ''' branches on to salespeople.
    ''' </summary>
    Private Sub TextBox10_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox10.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        If InStr(StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else
            If KeyAscii = 13 Then
                Me.TextBox1.Focus()
            End If
            If KeyAscii = 42 Then
                Buscar_Tabla("SUCURSAL", "DESSUCURSAL", "CODSUCURSAL", "NUMSUCURSAL", "Buscar Sucursal", "", "", "", "", "", "", "", "", "", "", "", "")
                If MdBuscador.Campo_clave_tablas <> "0" Then
                    TextBox10.Tag = MdBuscador.Campo_clave_tablas
                    TextBox10.Text = MdBuscador.Campo_numero_tablas
                    Label20.Text = MdBuscador.Campo_descripcion_tablas
                End If
                KeyAscii = 0
            End If
        End If

        If KeyAscii = 0 Then e.Handled = True

    End Sub

    ''' <summary>
    ''' '*' shows the message held by the date control's Mensaje property instead of opening a
    ''' lookup; the key is not marked handled here.
    ''' </summary>
    Private Sub Fecha1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Fecha1.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        If KeyAscii = 13 Then
            Fecha2.Focus()
        End If
        If KeyAscii = 42 Then
            Mensaje(Fecha1.Mensaje)
        End If

    End Sub

    Private Sub Fecha2_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Fecha2.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        If KeyAscii = 13 Then
            TxtMoneda1.Focus()
        End If
        If KeyAscii = 42 Then
            Mensaje(Fecha2.Mensaje)
        End If

    End Sub

    ''' <summary>
    ''' Enter moves to TxtMoneda2. No character filter is applied here, unlike the code boxes.
    ''' </summary>
    Private Sub Txtmoneda1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda1.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        If KeyAscii = 13 Then
            TxtMoneda2.Focus()
        End If

    End Sub

    ''' <summary>
    ''' Arrow keys follow the same cycle as Enter: TextBox9, TextBox10, TextBox1, TextBox2, Fecha1,
    ''' Fecha2, TxtMoneda1, TxtMoneda2, and then back to TextBox9. Each box's Up key goes to the
    ''' previous one, so TextBox1 goes up to TextBox10.
    ''' </summary>
    Private Sub TextBox1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox1.KeyDown

        Select Case e.KeyCode
            Case Keys.Up
                TextBox10.Focus()
                e.Handled = True
            Case Keys.Down
                Me.TextBox2.Focus()
                e.Handled = True
        End Select
    End Sub

    Private Sub TextBox2_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox2.KeyDown

        Select Case e.KeyCode
            Case Keys.Up
                Me.TextBox1.Focus()
                e.Handled = True
            Case Keys.Down
                Fecha1.Focus()
                e.Handled = True
        End Select

    End Sub

    ''' <summary>
    ''' Up from the first box wraps to TxtMoneda2, the last input in the cycle.
    ''' </summary>
    Private Sub TextBox9_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox9.KeyDown

        Select Case e.KeyCode
            Case Keys.Up
                TxtMoneda2.Focus()
                e.Handled = True
            Case Keys.Down
                Me.TextBox10.Focus()
                e.Handled = True
        End Select

    End Sub

    Private Sub TextBox10_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox10.KeyDown

        Select Case e.KeyCode
            Case Keys.Up
                Me.TextBox9.Focus()
                e.Handled = True
            Case Keys.Down
                Me.TextBox1.Focus()
                e.Handled = True
        End Select
    End Sub

    Private Sub Fecha1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Fecha1.KeyDown

        Select Case e.KeyCode
            Case Keys.Up
                Me.TextBox2.Focus()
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

    ''' <summary>
    ''' When focus leaves the box, descripcion_rango is handed the box, its label, the number
    ''' column, the table and the description column, together with EmpCodigo, and whatever it
    ''' returns is passed to Mensaje.
    ''' </summary>
    Private Sub TextBox1_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox1.Validated
        Mensaje(funcion.descripcion_rango(TextBox1, Label2, "NUMVENDEDOR", "VENDEDOR", "DESVENDEDOR", EmpCodigo))
    End Sub

    Private Sub TextBox2_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox2.Validated
        Mensaje(funcion.descripcion_rango(TextBox2, Label4, "NUMVENDEDOR", "VENDEDOR", "DESVENDEDOR", EmpCodigo))
    End Sub

    Private Sub TextBox9_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox9.Validated
        Mensaje(funcion.descripcion_rango(TextBox9, Label18, "NUMSUCURSAL", "SUCURSAL", "DESSUCURSAL", EmpCodigo))
    End Sub

    Private Sub TextBox10_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox10.Validated
        Mensaje(funcion.descripcion_rango(TextBox10, Label20, "NUMSUCURSAL", "SUCURSAL", "DESSUCURSAL", EmpCodigo))
    End Sub

    ''' <summary>
    ''' Shows the date control's own Mensaje after validation.
    ''' </summary>
    Private Sub Fecha1_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Fecha1.Validated
        Mensaje(Fecha1.Mensaje)
    End Sub

    Private Sub Fecha2_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Fecha2.Validated
        Mensaje(Fecha2.Mensaje)
    End Sub

    ''' <summary>
    ''' Each range is checked only when both ends are filled, in this order: branch, then
    ''' salesperson, then date. The first failure shows a message, moves focus to the upper bound
    ''' and returns False. Branch and salesperson codes are compared as strings, not numbers, which
    ''' matches the quoted string comparisons that ArmarCondicion emits.
    ''' </summary>
    Public Function Validaciones() As Boolean

        If TextBox9.Text.Length <> 0 And TextBox10.Text.Length <> 0 Then
            If TextBox10.Text < TextBox9.Text Then
                Mensaje("El Hasta no puede ser menor al desde. Favor Verifique....")
                TextBox10.Focus()
                Return False
            End If
        End If

        If TextBox1.Text.Length <> 0 And TextBox2.Text.Length <> 0 Then
            If TextBox2.Text < TextBox1.Text Then
                Mensaje("El Hasta no puede ser menor al desde. Favor Verifique....")
                TextBox2.Focus()
                Return False
            End If
        End If

        If Fecha1.FechaCadena <> "" And Fecha2.FechaCadena <> "" Then
            If Fecha2.FechaDate < Fecha1.FechaDate Then
                Mensaje("La fecha debe ser mayor")
                Fecha2.Focus()
                Return False
            End If
        End If

        Return True
    End Function

    ''' <summary>
    ''' Every fragment begins with "AND", so the caller can append it to an existing WHERE clause.
    ''' Single quotes in the codes are doubled, so a code A'B becomes 'A''B'. When only one end of a
    ''' range is filled, only that bound is emitted, and an empty range adds nothing.
    ''' </summary>
    Private Sub ArmarCondicion()
        condicion = ""
        condicionDevolucion = ""

        If TextBox1.Text.Length <> 0 And TextBox2.Text.Length <> 0 Then
            condicion = condicion + "AND V.NUMVENDEDOR >= '" + Replace(TextBox1.Text, "'", "''") + "' " + _
            "AND V.NUMVENDEDOR <= '" + Replace(TextBox2.Text, "'", "''") + "' "
        End If
        If TextBox1.Text.Length <> 0 And TextBox2.Text.Length = 0 Then
            condicion = condicion + "AND V.NUMVENDEDOR >= '" + Replace(TextBox1.Text, "'", "''") + "'"
        End If
        If TextBox1.Text.Length = 0 And TextBox2.Text.Length <> 0 Then
            condicion = condicion + "AND V.NUMVENDEDOR <= '" + Replace(TextBox2.Text, "'", "''") + "' "
        End If

        If TextBox9.Text.Length <> 0 And TextBox10.Text.Length <> 0 Then
            condicion = condicion + "AND S.NUMSUCURSAL >= '" + Replace(TextBox9.Text, "'", "''") + "' " + _
            "AND S.NUMSUCURSAL <= '" + Replace(TextBox10.Text, "'", "''") + "' "
        End If
        If TextBox9.Text.Length <> 0 And TextBox10.Text.Length = 0 Then
            condicion = condicion + "AND S.NUMSUCURSAL >= '" + Replace(TextBox9.Text, "'", "''") + "'"
        End If
        If TextBox9.Text.Length = 0 And TextBox10.Text.Length <> 0 Then
            condicion = condicion + "AND S.NUMSUCURSAL <= '" + Replace(TextBox10.Text, "'", "''") + "' "
        End If

        ' The copy is taken before any date filter is added, so the return filter shares the
        ' salesperson and branch part but gets its own filter on FECHADEVOLUCION below.
        condicionDevolucion = condicion

        ' The lower date is cast at 00:00:00 and the upper at 23:59:59, so a range that starts and
        ' ends on the same day still covers that whole day.
        If Fecha1.FechaCadena <> "" And Fecha2.FechaCadena <> "" Then
            condicion = condicion + "AND VE.FECHAVENTA  >= CAST('" + Fecha1.FechaCadena + " 00:00:00 ' AS DATETIME) " + _
                    "AND VE.FECHAVENTA <= CAST('" + Fecha2.FechaCadena + " 23:59:59 ' AS DATETIME) "
        End If

        If Fecha1.FechaCadena <> "" And Fecha2.FechaCadena = "" Then
            condicion = condicion + "AND VE.FECHAVENTA >= CAST('" + Fecha1.FechaCadena + " 00:00:00 ' AS DATETIME) "
        End If

        If Fecha1.FechaCadena = "" And Fecha2.FechaCadena <> "" Then
            condicion = condicion + "AND VE.FECHAVENTA <= CAST('" + Fecha2.FechaCadena + " 23:59:59 ' AS DATETIME) "
        End If

        If Fecha1.FechaCadena <> "" And Fecha2.FechaCadena <> "" Then
            condicionDevolucion = condicionDevolucion + "AND VE.FECHADEVOLUCION  >= CAST('" + Fecha1.FechaCadena + " 00:00:00 ' AS DATETIME) " + _
                    "AND VE.FECHADEVOLUCION <= CAST('" + Fecha2.FechaCadena + " 23:59:59 ' AS DATETIME) "
        End If

        If Fecha1.FechaCadena <> "" And Fecha2.FechaCadena = "" Then
            condicionDevolucion = condicionDevolucion + "AND VE.FECHADEVOLUCION >= CAST('" + Fecha1.FechaCadena + " 00:00:00 ' AS DATETIME) "
        End If

        If Fecha1.FechaCadena = "" And Fecha2.FechaCadena <> "" Then
            condicionDevolucion = condicionDevolucion + "AND VE.FECHADEVOLUCION <= CAST('" + Fecha2.FechaCadena + " 23:59:59 ' AS DATETIME) "
        End If


    End Sub

    ''' <summary>
    ''' Ver and reporte are fields defined outside this file and are replaced on each call. The data
    ''' call receives the raw codes, the description labels, both date strings, the base values of
    ''' both amount boxes and both filter strings. The viewer opens maximised with the group tree
    ''' hidden.
    ''' </summary>
    Private Sub infRangoComisionSupervisor()
        Ver = New VerInformes
        reporte = New Reportes.infComisionSupervisor
        reporte.SetDataSource(informe.infComisionVendedorDesarrollador(TextBox9.Text, _
        TextBox10.Text, Label18.Text, Label20.Text, TextBox1.Text, TextBox2.Text, Label2.Text, Label4.Text, Fecha1.FechaCadena, Fecha2.FechaCadena, TxtMoneda1.TxtMonedaBase, _
        condicion, condicionDevolucion, TxtMoneda2.TxtMonedaBase))
        Ver.MyCrystalReportViewer1.DisplayGroupTree = False
        Ver.MyCrystalReportViewer1.ReportSource = reporte
        Ver.WindowState = FormWindowState.Maximized
        Ver.Show()

    End Sub

    Private Sub TxtMoneda1_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtMoneda1.TextChanged

    End Sub

    ''' <summary>
    ''' Uses the same order as cmdMostrar_Click, so the export sees the same filters as the
    ''' on-screen report.
    ''' </summary>
    Private Sub cmdExcel_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdExcel.Click
        If Validaciones() = True Then
            ArmarCondicion()
            InformeExcel()
        End If
    End Sub

    ''' <summary>
    ''' A cancelled dialog leaves fileName empty, which shows a message and skips both the data call
    ''' and Excel.
    ''' </summary>
    Private Sub InformeExcel()
        Dim fileName As String = ""
        If dlExportar.ShowDialog() = DialogResult.OK Then
            fileName = dlExportar.FileName
        End If
        If fileName = "" Then
            Mensaje("No ha Seleccionado directorio para exportar")
        Else
            ' This is the same data call as the report, with arguments in the same order. Any
            ' change to its parameters has to be made in both places.
            ds = informe.infComisionVendedorDesarrollador(TextBox9.Text, _
        TextBox10.Text, Label18.Text, Label20.Text, TextBox1.Text, TextBox2.Text, Label2.Text, Label4.Text, Fecha1.FechaCadena, Fecha2.FechaCadena, TxtMoneda1.TxtMonedaBase, _
        condicion, condicionDevolucion, TxtMoneda2.TxtMonedaBase)
            CreaObjetoExcel(ds, fileName)
        End If
    End Sub

    ''' <summary>
    ''' Writes the headers to row 1 and then one row per record of the "Detalle" table, starting at
    ''' row 2. Excel is started through COM, and the sheet is shown before it is saved to fileName.
    ''' </summary>
    Sub CreaObjetoExcel(ByVal dsEx As DataSet, ByVal fileName As String)


        Dim dtStock As New DataTable
        Dim hoja_excel As Excel.Application = CreateObject("Excel.Application")
        Dim libro_excel As Excel.Workbook = hoja_excel.Workbooks.Add
        Dim hoja_trabajo_excel As Excel.Worksheet = libro_excel.Worksheets(1)
        Dim x, f As Long

        f = 1
        hoja_trabajo_excel.Cells(f, 1) = "Codigo Supervisor"
        hoja_trabajo_excel.Cells(f, 2) = "Nombre Supervisor"
        hoja_trabajo_excel.Cells(f, 3) = "Codigo Vendedor"
        hoja_trabajo_excel.Cells(f, 4) = "Nombre Vendedor"
        hoja_trabajo_excel.Cells(f, 5) = "Articulo"
        hoja_trabajo_excel.Cells(f, 6) = "Descripcion"
        hoja_trabajo_excel.Cells(f, 7) = "Cantidad"
        hoja_trabajo_excel.Cells(f, 8) = "Comisión"

        ' Sorting the DefaultView orders the rows by supervisor code, salesperson code and then
        ' article, as the header columns label Campo9, Campo3 and Campo7. The loop reads through
        ' the same view so the sheet follows that order. An empty table gives a sheet with only
        ' the header row, because the loop runs from 0 to -1.
        dsEx.Tables("Detalle").DefaultView.Sort = "campo9,campo3,campo7"

        For x = 0 To dsEx.Tables("Detalle").DefaultView.Count - 1

            f = f + 1
            ' The table is looked up here as "detalle" and above as "Detalle"; DataSet table
            ' lookup ignores case when only one table matches, so both find the same table.
            hoja_trabajo_excel.Cells(f, 1) = dsEx.Tables("detalle").DefaultView(x).Item("Campo9")
            hoja_trabajo_excel.Cells(f, 2) = dsEx.Tables("detalle").DefaultView(x).Item("Campo10")
            hoja_trabajo_excel.Cells(f, 3) = dsEx.Tables("detalle").DefaultView(x).Item("Campo3")
            hoja_trabajo_excel.Cells(f, 4) = dsEx.Tables("detalle").DefaultView(x).Item("Campo4")
            hoja_trabajo_excel.Cells(f, 5) = dsEx.Tables("detalle").DefaultView(x).Item("Campo7")
            hoja_trabajo_excel.Cells(f, 6) = dsEx.Tables("detalle").DefaultView(x).Item("Campo8")
            hoja_trabajo_excel.Cells(f, 7) = dsEx.Tables("detalle").DefaultView(x).Item("Numero1")
            hoja_trabajo_excel.Cells(f, 8) = dsEx.Tables("detalle").DefaultView(x).Item("Numero2")

        Next

        ' The column order written here must match the eight headers above: Numero1 is the
        ' quantity and Numero2 the commission.
        hoja_trabajo_excel.Application.Visible = True
        hoja_trabajo_excel.SaveAs(fileName)
    End Sub

    Private Sub TxtMoneda2_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtMoneda2.TextChanged

    End Sub

    ''' <summary>
    ''' Enter from the last input moves to cmdMostrar, so a further Enter there can trigger the
    ''' report.
    ''' </summary>
    Private Sub TxtMoneda2_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda2.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        If KeyAscii = 13 Then
            cmdMostrar.Focus()
        End If

    End Sub

    ''' <summary>
    ''' Down from the last input wraps back to TextBox9, which closes the arrow-key cycle.
    ''' </summary>
    Private Sub TxtMoneda2_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtMoneda2.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TxtMoneda1.Focus()
                e.Handled = True
            Case Keys.Down
                TextBox9.Focus()
                e.Handled = True
        End Select
    End Sub
End Class
End Namespace

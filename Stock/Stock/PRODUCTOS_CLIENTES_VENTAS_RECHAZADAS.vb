' Filter form for reports of rejected sales and rejected returns. The user sets a date range, a
' customer range and a product range, then picks sales or returns and a product summary or a
' voucher list. cmdMostrar has armarCondicion turn those fields into a SQL condition string, and
' mostrarInforme uses it to fill one of four Crystal reports. Customer boxes keep the matched
' CODCLIENTE in Tag, set by the '*' search or by Validated, while product bounds use the typed
' barcode text. Window state and the two gradient colours are read from ElriVo.xml on load and
' written back on closing.
Imports System.Drawing.Image
Imports System.Drawing.Drawing2D
Imports System.IO
Imports System.Xml
Imports System.ComponentModel

Namespace Stock
Partial Public Class PRODUCTOS_CLIENTES_VENTAS_RECHAZADAS
    Dim Moneda As New sentMonedas.Monedas
    Dim ds1, ds2 As DataSet
    Dim newRow1 As DataRow
    Dim i As Integer
    Dim condicion As String
    ''' <summary>
    ''' Set only by ColorChanged to the picker colour's name; _Closing copies it into the Name &amp;
    ''' "Color1" entry. Color2 does the same for the bottom-right picker.
    ''' </summary>
    Dim Color1 As String
    Dim Color2 As String
    ''' <summary>
    ''' armarCondicion overwrites both report selectors from the option buttons every time it runs,
    ''' so a value set from outside is replaced on the next cmdMostrar.
    ''' </summary>
    Public tablainforme As Integer ' 1 --> Ventas   2 --> devoluciones
    Public tipoinforme As Integer   '1 --> suma de productos 2 --> listar comprobantes
    ''' <summary>
    ''' Built in the constructor; each of the four report branches in mostrarInforme takes its data
    ''' source from one of its methods.
    ''' </summary>
    Public informe As SentInformes.Informes
#Region "Seccion de Codigo Generado"
    ''' <summary>
    ''' Background given to a control while it has focus; colorlost puts back the standard window
    ''' colour when focus leaves.
    ''' </summary>
    Private colorgot As Color = Color.FromArgb(&HC0, &HFF, &HC0)
    Private colorlost As Color = SystemColors.Window

    Public Sub New()
        MyBase.New()
        InitializeComponent()
        informe = New SentInformes.Informes
    End Sub

#End Region

    ''' <summary>
    ''' Shared by both colour pickers. Refresh makes OnPaintBackground redraw the gradient with the
    ''' new colours, and the names are kept so _Closing can save them.
    ''' </summary>
    Private Sub ColorChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles BottomRightColor.ColorChanged, TopLeftColor.ColorChanged
        Me.Refresh()
        Color1 = TopLeftColor.Color.Name.ToString
        Color2 = BottomRightColor.Color.Name.ToString
    End Sub
    ''' <summary>
    ''' Paints a diagonal gradient from the top-left picker colour to the bottom-right one over the
    ''' whole client area instead of a plain background. Errors are swallowed so painting never
    ''' raises, for example when the gradient brush cannot be built for an empty client rectangle.
    ''' </summary>
    Protected Overrides Sub OnPaintBackground(ByVal e As System.Windows.Forms.PaintEventArgs)
        Dim linearBrush As Brush = Nothing
        Try
            linearBrush = New System.Drawing.Drawing2D.LinearGradientBrush(Me.ClientRectangle, TopLeftColor.Color, BottomRightColor.Color, LinearGradientMode.ForwardDiagonal)
            e.Graphics.FillRectangle(linearBrush, Me.ClientRectangle)
        Catch
            ' if it errors, do nothing
        Finally
            ' Runs on success and on failure, so the brush is released even when FillRectangle
            ' threw.
            If Not linearBrush Is Nothing Then linearBrush.Dispose()
        End Try
    End Sub
    ''' <summary>
    ''' A full repaint is needed because the gradient spans the whole client rectangle; painting
    ''' only the newly exposed strip would leave the old gradient misaligned.
    ''' </summary>
    Private Sub _Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Resize
        Me.Refresh()

    End Sub
    ''' <summary>
    ''' Precondition: ElriVo.xml sits beside the executing assembly and has configuration/Usuario.
    ''' Only "add" entries whose key is this form's Name, Name &amp; "Color1" or Name &amp; "Color2"
    ''' are read.
    ''' </summary>
    Private Sub Configuraciones()
        Dim Ensamblado As System.Reflection.Assembly
        Dim CarpetaOrigen As String
        Dim Carpeta As String
        Dim archivo11 As FileInfo
        Dim xmlDoc4 As New XmlDocument
        Ensamblado = System.Reflection.Assembly.GetExecutingAssembly
        CarpetaOrigen = Ensamblado.Location
        Carpeta = CarpetaOrigen
        ' The settings file is looked up in the folder of the running assembly, not in the current
        ' working directory.
        Carpeta = Path.GetDirectoryName(CarpetaOrigen)
        archivo11 = New FileInfo(Carpeta & "\ElriVo.xml")
        xmlDoc4.Load(archivo11.FullName)
        Dim xnode4 As XmlNode
        ' Walks the children of configuration/Usuario. Only nodes named "add" are examined, so
        ' comments or other elements in that section are skipped.
        For Each xnode4 In xmlDoc4.Item("configuration").Item("Usuario")
            If xnode4.Name = "add" Then
                If xnode4.Attributes.GetNamedItem("key").Value = Me.Name.ToString Then
                    ' Only the exact value "1" maximises; any other stored value opens the window
                    ' in normal state.
                    If xnode4.Attributes.GetNamedItem("value").Value = "1" Then
                        Me.WindowState = FormWindowState.Maximized
                    Else
                        Me.WindowState = FormWindowState.Normal
                    End If
                End If
                If xnode4.Attributes.GetNamedItem("key").Value = Me.Name.ToString & "Color1" Then
                    ' The stored text is turned back into a colour with Color.FromName, the
                    ' reverse of the Color.Name saved in _Closing.
                    TopLeftColor.Color() = Drawing.Color.FromName(xnode4.Attributes.GetNamedItem("value").Value.ToString)
                End If
                If xnode4.Attributes.GetNamedItem("key").Value = Me.Name.ToString & "Color2" Then
                    BottomRightColor.Color() = Drawing.Color.FromName(xnode4.Attributes.GetNamedItem("value").Value.ToString)
                End If
            End If
        Next
    End Sub
    ''' <summary>
    ''' Rewrites the same three entries that Configuraciones reads, then saves the whole file. Only
    ''' entries that already exist are updated; if a key is missing, nothing is added for it.
    ''' </summary>
    Private Sub _Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles MyBase.Closing
        Dim Ensamblado As System.Reflection.Assembly
        Dim CarpetaOrigen As String
        Dim Carpeta As String
        Dim archivo11 As FileInfo
        Dim xmlDoc4 As New XmlDocument
        Ensamblado = System.Reflection.Assembly.GetExecutingAssembly
        CarpetaOrigen = Ensamblado.Location
        Carpeta = CarpetaOrigen
        Carpeta = Path.GetDirectoryName(CarpetaOrigen)
        archivo11 = New FileInfo(Carpeta & "\ElriVo.xml")

        xmlDoc4.Load(archivo11.FullName)
        Dim xnode4 As XmlNode
        For Each xnode4 In xmlDoc4.Item("configuration").Item("Usuario")
            If xnode4.Name = "add" Then
                If xnode4.Attributes.GetNamedItem("key").Value = Me.Name.ToString Then

                    ' Maximised is stored as "1" and every other state as "0", matching the test
                    ' in Configuraciones.
                    If Me.WindowState = FormWindowState.Maximized Then

                        xnode4.Attributes.GetNamedItem("value").Value = "1"
                    Else
                        xnode4.Attributes.GetNamedItem("value").Value = "0"
                    End If
                End If
                If xnode4.Attributes.GetNamedItem("key").Value = Me.Name.ToString & "Color1" Then
                    xnode4.Attributes.GetNamedItem("value").Value = Color1
                End If
                If xnode4.Attributes.GetNamedItem("key").Value = Me.Name.ToString & "Color2" Then
                    xnode4.Attributes.GetNamedItem("value").Value = Color2
                End If
            End If
        Next
        ' Saves to the same path that was loaded, so every other entry in the file is written back
        ' unchanged.
        xmlDoc4.Save(archivo11.FullName)
    End Sub
    ''' <summary>
    ''' Closes the form when the key pressed is Escape (ASCII 27).
    ''' </summary>
    Private Sub Salir(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        Dim KeyAscii As Short = Asc(e.KeyChar)
        If KeyAscii = 27 Then Me.Close()
    End Sub
    Public Sub CargarMoneda()


    End Sub
    ''' <summary>
    ''' Resets every filter to its empty state. Tags go back to 0 so armarCondicion cannot use a
    ''' code from an earlier search. The defaults are product summary, sales, and only the ESTADO =
    ''' 1 rows, and focus goes to the first date.
    ''' </summary>
    Private Sub Limpiar()
        condicion = ""
        txtdesdecliente.Text = ""
        txtdesdecliente.Tag = 0
        txthastacliente.Text = ""
        txthastacliente.Tag = 0
        lbldesdecliente.Text = ""
        lblhastacliente.Text = ""
        lbldesdeproducto.Text = ""
        lblhastaproducto.Text = ""
        txtdesdeproducto.Text = ""
        txtdesdeproducto.Tag = 0
        txthastaproducto.Text = ""
        txthastaproducto.Tag = 0
        Fecha1.Clear()
        Fecha2.Clear()
        rbsumarproductos.Checked = True
        rbventas.Checked = True
        chbsoloanulados.Checked = True
        Fecha1.Focus()

    End Sub
    ''' <summary>
    ''' Limpiar sets the default filters first; Configuraciones then applies the saved window state
    ''' and colours. Focus colouring is attached last.
    ''' </summary>
    Private Sub _Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        AsignarEventos(Me)
        Limpiar()
        Configuraciones()
        agregarEventFocus()
    End Sub

    ''' <summary>
    ''' Only controls placed directly on the form get the focus handlers. Controls nested inside a
    ''' container are not visited, but the container itself is.
    ''' </summary>
    Public Sub agregarEventFocus()
        Dim ctrl As Control
        For Each ctrl In Me.Controls
            AddHandler ctrl.GotFocus, AddressOf Control_GotFocus
            AddHandler ctrl.LostFocus, AddressOf Control_LostFocus
        Next
    End Sub

    Private Sub Control_GotFocus(ByVal sender As System.Object, ByVal e As System.EventArgs)

        Dim Obj As Control
        Obj = CType(sender, Control)
        Obj.BackColor = colorgot
    End Sub
    Private Sub Control_LostFocus(ByVal sender As System.Object, ByVal e As System.EventArgs)

        Dim Obj As Control
        Obj = CType(sender, Control)
        Obj.BackColor = colorlost
    End Sub
    Private Sub cmdLimpiar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdLimpiar.Click
        Limpiar()
    End Sub


    Private Sub txtdesdecliente_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtdesdecliente.TextChanged

    End Sub

    Private Sub txthastacliente_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txthastacliente.TextChanged

    End Sub

    ''' <summary>
    ''' Any character not found in StringCadena is set to 0 and swallowed. Enter and '*' therefore
    ''' act only if StringCadena contains them. Enter moves to the upper customer bound, and '*'
    ''' (42) opens the customer search.
    ''' </summary>
    Private Sub txtdesdecliente_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtdesdecliente.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If InStr(StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else
            If KeyAscii = 13 Then

                txthastacliente.Focus()
            End If

        End If
        If KeyAscii = 42 Then
            MdBuscador.Buscar_Tabla("CLIENTES", "APELLIDO", "CODCLIENTE", "NUMCLIENTE", "Buscar Clientes", "", "", "", "NOMBRE", "Nombre", "NUMCEDULA", "DNI", "RUC", "RUC", "FECHAINGRESO", "Fecha de Ingreso", "")
            ' A nonzero Campo_clave_tablas is taken as a picked row. Tag gets the customer code,
            ' the box shows the customer number, and the label shows trimmed surname and name
            ' joined by a space.
            If MdBuscador.Campo_clave_tablas <> 0 Then
                txtdesdecliente.Tag = MdBuscador.Campo_clave_tablas
                txtdesdecliente.Text = MdBuscador.Campo_numero_tablas
                lbldesdecliente.Text = funcion.Descripcion_Tabla("RTRIM(APELLIDO)+' '+RTRIM(NOMBRE)", "CLIENTES", "CODCLIENTE", MdBuscador.Campo_clave_tablas, EmpCodigo)
            End If
            KeyAscii = 0
        End If

        ' Marking the key handled stops rejected characters and the '*' itself from reaching the
        ' text box.
        If KeyAscii = 0 Then e.Handled = True

    End Sub

    ''' <summary>
    ''' Arrow keys move through a ring of fields. Down goes Fecha1, Fecha2, lower customer, upper
    ''' customer, lower product, upper product, then back to Fecha1; Up walks the same ring
    ''' backwards.
    ''' </summary>
    Private Sub txthastacliente_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txthastacliente.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                txtdesdecliente.Focus()
            Case Keys.Down
                txtdesdeproducto.Focus()
        End Select
    End Sub

    Private Sub Fecha1_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Fecha1.TextChanged

    End Sub

    ''' <summary>
    ''' Same filtering and search as the lower customer box, but it fills the upper-bound fields,
    ''' and Enter moves on to the lower product box.
    ''' </summary>
    Private Sub txthastacliente_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txthastacliente.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If InStr(StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else
            If KeyAscii = 13 Then


                txtdesdeproducto.Focus()
            End If

        End If
        If KeyAscii = 42 Then
            MdBuscador.Buscar_Tabla("CLIENTES", "APELLIDO", "CODCLIENTE", "NUMCLIENTE", "Buscar Clientes", "", "", "", "NOMBRE", "Nombre", "NUMCEDULA", "DNI", "RUC", "RUC", "FECHAINGRESO", "Fecha de Ingreso", "")
            If MdBuscador.Campo_clave_tablas <> 0 Then
                txthastacliente.Tag = MdBuscador.Campo_clave_tablas
                txthastacliente.Text = MdBuscador.Campo_numero_tablas
                lblhastacliente.Text = funcion.Descripcion_Tabla("RTRIM(APELLIDO)+' '+RTRIM(NOMBRE)", "CLIENTES", "CODCLIENTE", MdBuscador.Campo_clave_tablas, EmpCodigo)
            End If
            KeyAscii = 0
        End If

        If KeyAscii = 0 Then e.Handled = True
    End Sub

    Private Sub Fecha2_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Fecha2.TextChanged

    End Sub

    Private Sub Fecha1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Fecha1.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                txthastaproducto.Focus()
            Case Keys.Down
                Fecha2.Focus()

        End Select
    End Sub

    Private Sub Fecha2_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Fecha2.KeyUp

    End Sub

    Private Sub Fecha2_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Fecha2.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                Fecha1.Focus()
            Case Keys.Down
                txtdesdecliente.Focus()
        End Select
    End Sub

    Private Sub txtdesdeproducto_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtdesdeproducto.TextChanged

    End Sub

    Private Sub txtdesdecliente_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtdesdecliente.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                Fecha2.Focus()
            Case Keys.Down
                txthastacliente.Focus()
        End Select
    End Sub

    Private Sub txthastaproducto_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txthastaproducto.TextChanged

    End Sub

    Private Sub txtdesdeproducto_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtdesdeproducto.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                txthastacliente.Focus()
            Case Keys.Down
                txthastaproducto.Focus()

        End Select
    End Sub

    Private Sub txthastaproducto_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txthastaproducto.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                txtdesdeproducto.Focus()
            Case Keys.Down
                Fecha1.Focus()
        End Select
    End Sub

    Private Sub txtdesdecliente_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtdesdecliente.Validated
        Dim cuantos As Integer
        If txtdesdecliente.Text <> "" Then
            ' Looks up the typed customer number with single quotes doubled. Because the match
            ' uses LIKE, wildcard characters typed in the box act as patterns.
            cuantos = funcion.ExecuteScalar("SELECT isnull(CODCLIENTE,0) FROM CLIENTES WHERE NUMCLIENTE LIKE '" & txtdesdecliente.Text.Trim.Replace("'", "''") & "'")
            ' A result of 0 clears the box, Tag and label and warns the user. Otherwise Tag takes
            ' the code, so typing a number whose customer has CODCLIENTE 57 leads armarCondicion
            ' to filter on 57.
            If cuantos = 0 Or cuantos = 0 Then
                txtdesdecliente.Text = ""
                txtdesdecliente.Tag = 0
                lbldesdecliente.Text = ""
                Mensaje("Cliente no existe.. Favor Verifique..")
            Else
                txtdesdecliente.Tag = cuantos
            End If
        Else
            ' An emptied box also zeroes Tag, so no stale customer code survives a cleared field.
            txtdesdecliente.Text = ""
            txtdesdecliente.Tag = 0
            lbldesdecliente.Text = ""
        End If
    End Sub

    Private Sub txthastacliente_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles txthastacliente.Validated
        Dim cuantos As Integer
        If txthastacliente.Text <> "" Then
            ' Same lookup as the lower bound; a 0 result clears the upper customer fields,
            ' otherwise Tag takes the code.
            cuantos = funcion.ExecuteScalar("SELECT isnull(CODCLIENTE,0) FROM CLIENTES WHERE NUMCLIENTE LIKE '" & txthastacliente.Text.Trim.Replace("'", "''") & "'")
            If cuantos = 0 Or cuantos = 0 Then
                txthastacliente.Text = ""
                txthastacliente.Tag = 0
                lblhastacliente.Text = ""
                Mensaje("Cliente no existe.. Favor Verifique..")
            Else
                txthastacliente.Tag = cuantos
            End If
        Else
            txthastacliente.Text = ""
            txthastacliente.Tag = 0
            lblhastacliente.Text = ""
        End If
    End Sub

    ''' <summary>
    ''' Same character filtering as the customer boxes. Enter goes to the upper product box, and '*'
    ''' opens the product search. Tag receives CODPRODUCTO, but armarCondicion filters on the
    ''' barcode text placed in the box.
    ''' </summary>
    Private Sub txtdesdeproducto_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtdesdeproducto.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If InStr(StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else
            If KeyAscii = 13 Then txthastaproducto.Focus()
        End If
        If KeyAscii = 42 Then
            MdBuscador.Buscar_Tabla("PRODUCTOS", "DESPRODUCTO", "CODPRODUCTO", "CODIGOBARRA", "Buscar Productos", "", "", "", "CODIGOORIGINAL", "Código Original", "CONVERT(VARCHAR, FECHAINGRESO, 103)", "Ingreso", "", "", "", "", "")
            If MdBuscador.Campo_clave_tablas <> 0 Then
                txtdesdeproducto.Tag = MdBuscador.Campo_clave_tablas
                txtdesdeproducto.Text = MdBuscador.Campo_numero_tablas
                lbldesdeproducto.Text = MdBuscador.Campo_descripcion_tablas
            End If
            KeyAscii = 0
        End If
        If KeyAscii = 0 Then e.Handled = True


    End Sub

    Private Sub txthastaproducto_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles txthastaproducto.Validated

    End Sub

    Private Sub cmdMostrar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdMostrar.Click
        ' Visual Basic evaluates arguments left to right, so armarCondicion runs first and has
        ' already updated tablainforme and tipoinforme when they are read for the next two
        ' arguments.
        mostrarInforme(armarCondicion, tablainforme, tipoinforme)
    End Sub
    ''' <summary>
    ''' Returns a string of clauses that each begin with " AND ", ready to append to a WHERE clause
    ''' that uses aliases V, C and P. It returns an empty string when no field is filled and the
    ''' annulled-only box is unchecked. It also sets tablainforme and tipoinforme as a side effect.
    ''' </summary>
    Public Function armarCondicion() As String
        Dim condiciones As String = ""
        'FECHA VENTA
        If Fecha1.Text.Replace("/", "").Trim = "" Then Fecha1.Text = ""
        ' A date box holding only slashes and spaces counts as empty and is cleared, so it adds no
        ' date bound.
        If Fecha2.Text.Replace("/", "").Trim = "" Then Fecha2.Text = ""
        ' Sales filter on V.FECHAVENTA and returns on V.FECHADEVOLUCION. Both bounds are
        ' inclusive, and either one may be given alone. With only Fecha1 filled as x, the result
        ' is " AND (V.FECHAVENTA >= 'x') ".
        If rbventas.Checked Then
            If Fecha1.Text.Trim.Length > 0 And Fecha2.Text.Trim.Length > 0 Then
                condiciones = condiciones & " AND (V.FECHAVENTA >= '" & Fecha1.Text.Trim.Replace("'", "''") & "' AND V.FECHAVENTA <= '" & Fecha2.Text.Trim.Replace("'", "''") & "') "
            ElseIf Fecha1.Text.Trim.Length > 0 And Fecha2.Text.Trim.Length <= 0 Then
                condiciones = condiciones & " AND (V.FECHAVENTA >= '" & Fecha1.Text.Trim.Replace("'", "''") & "') "
            ElseIf Fecha1.Text.Trim.Length <= 0 And Fecha2.Text.Trim.Length > 0 Then
                condiciones = condiciones & " AND (V.FECHAVENTA <= '" & Fecha2.Text.Trim.Replace("'", "''") & "')"
            End If
        Else
            If Fecha1.Text.Trim.Length > 0 And Fecha2.Text.Trim.Length > 0 Then
                condiciones = condiciones & " AND (V.FECHADEVOLUCION >= '" & Fecha1.Text.Trim.Replace("'", "''") & "' AND V.FECHADEVOLUCION <= '" & Fecha2.Text.Trim.Replace("'", "''") & "') "
            ElseIf Fecha1.Text.Trim.Length > 0 And Fecha2.Text.Trim.Length <= 0 Then
                condiciones = condiciones & " AND (V.FECHADEVOLUCION >= '" & Fecha1.Text.Trim.Replace("'", "''") & "') "
            ElseIf Fecha1.Text.Trim.Length <= 0 And Fecha2.Text.Trim.Length > 0 Then
                condiciones = condiciones & " AND (V.FECHADEVOLUCION <= '" & Fecha2.Text.Trim.Replace("'", "''") & "')"
            End If
        End If
        ' The customer range compares the CODCLIENTE held in Tag, not the typed text. The text
        ' only decides whether a bound applies. Tag is 0 after Limpiar and is set by the search or
        ' when the typed number is validated.
        Dim codclientedesde As Integer = txtdesdecliente.Tag
        Dim codclientehasta As Integer = txthastacliente.Tag
        'CLIENTE
        If txtdesdecliente.Text.Trim.Length > 0 And txthastacliente.Text.Trim.Length > 0 Then
            ' With lower Tag 12 and upper Tag 40, this appends " AND (C.CODCLIENTE >= 12 AND
            ' C.CODCLIENTE <= 40) ".
            condiciones = condiciones & " AND (C.CODCLIENTE >= " & codclientedesde & " AND C.CODCLIENTE <= " & codclientehasta & ") "
        ElseIf txtdesdecliente.Text.Trim.Length > 0 And txthastacliente.Text.Trim.Length <= 0 Then
            condiciones = condiciones & " AND (C.CODCLIENTE >= " & codclientedesde & ") "
        ElseIf txtdesdecliente.Text.Trim.Length <= 0 And txthastacliente.Text.Trim.Length > 0 Then
            condiciones = condiciones & " AND (C.CODCLIENTE <= " & codclientehasta & ") "
        End If
        'PRODUCTO
        If txtdesdeproducto.Text.Trim.Length > 0 And txthastaproducto.Text.Trim.Length > 0 Then
            ' Barcodes are compared as quoted text, so ordering is by characters. With bounds 100
            ' and 20, barcode 15 falls inside, because '15' sorts after '100' and before '20'.
            condiciones = condiciones & " AND (P.CODIGOBARRA >= '" & txtdesdeproducto.Text.Trim.Replace("'", "''") & "' AND P.CODIGOBARRA <= '" & txthastaproducto.Text.Trim.Replace("'", "''") & "') "
        ElseIf txtdesdeproducto.Text.Trim.Length > 0 And txthastaproducto.Text.Trim.Length <= 0 Then
            condiciones = condiciones & " AND (P.CODIGOBARRA >= '" & txtdesdeproducto.Text.Trim.Replace("'", "''") & "') "
        ElseIf txtdesdeproducto.Text.Trim.Length <= 0 And txthastaproducto.Text.Trim.Length > 0 Then
            condiciones = condiciones & " AND (P.CODIGOBARRA <= '" & txthastaproducto.Text.Trim.Replace("'", "''") & "')"
        End If
        'SOLO ANULADOS
        If chbsoloanulados.Checked Then
            ' When unchecked, no state clause is added and rows of every ESTADO are included.
            condiciones = condiciones & " AND (V.ESTADO = 1) "
        End If
        'tabla
        If rbventas.Checked Then
            ' Any option other than rbventas counts as returns.
            tablainforme = 1
        Else
            tablainforme = 2
        End If
        'tipo de informe
        If rbsumarproductos.Checked Then
            tipoinforme = 1
        Else
            tipoinforme = 2
        End If
        'retornar
        Return condiciones
    End Function
    ''' <summary>
    ''' The parameter tipoinforme hides the field of the same name. Of the four blocks, only the one
    ''' matching tabla and tipoinforme (each 1 or 2) runs; any other pair shows nothing. Each run
    ''' puts a new VerInformes in Ver and shows it modelessly, so several report windows can be open
    ''' at once.
    ''' </summary>
    Public Sub mostrarInforme(ByVal condiciones As String, ByVal tabla As Integer, ByVal tipoinforme As Integer)
        If tabla = 1 And tipoinforme = 1 Then
            'si la tabla es la de ventas y es suma de productos
            Dim RptComprobante As New Reportes.InformeProductosEnVentasRechazadasPorCliente()
            Ver = New VerInformes
            ' Besides the built condition, the raw bound texts and the trimmed dates are passed to
            ' the data method unchanged.
            RptComprobante.SetDataSource(informe.infProductosDeVentasRechazadasPorClientes(condiciones, txtdesdecliente.Text, txthastacliente.Text, txtdesdeproducto.Text, txthastaproducto.Text, Fecha1.Text.Trim, Fecha2.Text.Trim))
            Ver.MyCrystalReportViewer1.DisplayGroupTree = False
            Ver.MyCrystalReportViewer1.ReportSource = RptComprobante
            Ver.WindowState = FormWindowState.Maximized
            Ver.Show()
        End If
        If tabla = 1 And tipoinforme = 2 Then
            'si la tabla es la de ventas y es listado de comprobantes
            Dim RptComprobante As New Reportes.infListaComprobantesRechazadosxdxdxd()
            Ver = New VerInformes
            RptComprobante.SetDataSource(informe.infListaComprobantesVentasRechazadas(condiciones, txtdesdecliente.Text, txthastacliente.Text, txtdesdeproducto.Text, txthastaproducto.Text, Fecha1.Text.Trim, Fecha2.Text.Trim))
            Ver.MyCrystalReportViewer1.DisplayGroupTree = False
            Ver.MyCrystalReportViewer1.ReportSource = RptComprobante
            Ver.WindowState = FormWindowState.Maximized
            Ver.Show()
        End If
        If tabla = 2 And tipoinforme = 1 Then
            'si la tabla es la de devoluciones y es suma de productos
            Dim RptComprobante As New Reportes.informeDevolucionesRechazadasSumaProductosPorCliente()
            Ver = New VerInformes
            RptComprobante.SetDataSource(informe.infDevolucionesRechazadasSumaProductosPorCliente(condiciones, txtdesdecliente.Text, txthastacliente.Text, txtdesdeproducto.Text, txthastaproducto.Text, Fecha1.Text.Trim, Fecha2.Text.Trim))
            Ver.MyCrystalReportViewer1.DisplayGroupTree = False
            Ver.MyCrystalReportViewer1.ReportSource = RptComprobante
            Ver.WindowState = FormWindowState.Maximized
            Ver.Show()
        End If
        If tabla = 2 And tipoinforme = 2 Then
            'si la tabla es la de devoluciones y es listado de comprobantes
            Dim RptComprobante As New Reportes.listarcomprobantesrechazadosdevolucionesxdxdxd()
            Ver = New VerInformes
            RptComprobante.SetDataSource(informe.infListaComprobantesDevolucionesRechazadas(condiciones, txtdesdecliente.Text, txthastacliente.Text, txtdesdeproducto.Text, txthastaproducto.Text, Fecha1.Text.Trim, Fecha2.Text.Trim))
            Ver.MyCrystalReportViewer1.DisplayGroupTree = False
            Ver.MyCrystalReportViewer1.ReportSource = RptComprobante
            Ver.WindowState = FormWindowState.Maximized
            Ver.Show()
        End If
    End Sub
    ''' <summary>
    ''' Same filtering and product search as the lower product box, but it fills the upper-bound
    ''' fields, and Enter moves focus to cmdMostrar.
    ''' </summary>
    Private Sub txthastaproducto_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txthastaproducto.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If InStr(StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else
            If KeyAscii = 13 Then cmdMostrar.Focus()
        End If
        If KeyAscii = 42 Then
            MdBuscador.Buscar_Tabla("PRODUCTOS", "DESPRODUCTO", "CODPRODUCTO", "CODIGOBARRA", "Buscar Productos", "", "", "", "CODIGOORIGINAL", "Código Original", "CONVERT(VARCHAR, FECHAINGRESO, 103)", "Ingreso", "", "", "", "", "")
            If MdBuscador.Campo_clave_tablas <> 0 Then
                txthastaproducto.Tag = MdBuscador.Campo_clave_tablas
                txthastaproducto.Text = MdBuscador.Campo_numero_tablas
                lblhastaproducto.Text = MdBuscador.Campo_descripcion_tablas
            End If
            KeyAscii = 0
        End If
        If KeyAscii = 0 Then e.Handled = True
    End Sub

    ''' <summary>
    ''' No character filtering and no e.Handled, so every key, '*' included, still reaches the date
    ''' box. Enter moves to Fecha2, and '*' shows Fecha2's Mensaje text.
    ''' </summary>
    Private Sub Fecha1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Fecha1.KeyPress

        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))

        If KeyAscii = 13 Then
            Fecha2.Focus()
        End If

        If KeyAscii = 42 Then
            Mensaje(Fecha2.Mensaje)
        End If
    End Sub

    Private Sub Fecha2_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Fecha2.Validated

    End Sub
    ''' <summary>
    ''' Keeps rbsumarproductos and rblistarcomprobantes opposite. armarCondicion reads only
    ''' rbsumarproductos to choose between summary (1) and list (2).
    ''' </summary>
    Private Sub rbsumarproductos_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rbsumarproductos.CheckedChanged
        If Not rbsumarproductos.Checked Then
            rblistarcomprobantes.Checked = True
        Else
            rblistarcomprobantes.Checked = False
        End If
    End Sub
    ''' <summary>
    ''' Keeps rbnotadecredito and rbventas opposite, so the sales-or-returns choice seen by
    ''' armarCondicion through rbventas always has exactly one answer.
    ''' </summary>
    Private Sub rbnotadecredito_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rbnotadecredito.CheckedChanged
        If Not rbnotadecredito.Checked Then
            rbventas.Checked = True
        Else
            rbventas.Checked = False
        End If
    End Sub

    ''' <summary>
    ''' Like Fecha1: Enter passes focus to the lower customer box, and '*' shows Fecha2's Mensaje
    ''' without being swallowed.
    ''' </summary>
    Private Sub Fecha2_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Fecha2.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))

        If KeyAscii = 13 Then
            txtdesdecliente.Focus()
        End If

        If KeyAscii = 42 Then
            Mensaje(Fecha2.Mensaje)
        End If
    End Sub

End Class
End Namespace

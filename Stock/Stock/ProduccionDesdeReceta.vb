' Collects a date, a raw-material branch, a finished-product branch, a product that has a recipe,
' and a quantity, then hands them to a SentProduccion.Produccion object to record a production
' run. On Load, event wiring and labels come first, then the fields are cleared and both branches
' default to the current branch, and last the gradient colours are read from ElriVo.xml beside the
' executing assembly. _Closing writes the cached colour names back to that file. Enter moves
' forward through the fields, Up and Down arrows cycle through them, '*' opens a search, and Esc
' closes the form. Procesar checks the fields in screen order and asks for confirmation before
' inserting.
Namespace Stock
Partial Public Class ProduccionDesdeReceta

    ''' <summary>
    ''' One instance is created with the form and reused for every Procesar call.
    ''' </summary>
    Dim objProduccion As New SentProduccion.Produccion

    ''' <summary>
    ''' Repaints with the new gradient and caches both colour names, so _Closing can save whatever
    ''' the user picked last.
    ''' </summary>
    Private Sub ColorChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BottomRightColor.ColorChanged, TopLeftColor.ColorChanged
        Me.Refresh()
        color1 = Me.TopLeftColor.Color.Name.ToString
        color2 = Me.BottomRightColor.Color.Name.ToString
    End Sub

    ''' <summary>
    ''' Paints the whole client area with a diagonal gradient from TopLeftColor to BottomRightColor
    ''' instead of the default background. LinearGradientBrush throws on a zero-width or zero-height
    ''' rectangle, which happens when the form is minimized, and the empty Catch swallows that. The
    ''' Finally disposes the brush only if it was created.
    ''' </summary>
    Protected Overrides Sub OnPaintBackground(ByVal e As System.Windows.Forms.PaintEventArgs)
        Dim drawingBrush As Brush
        Try
            drawingBrush = New System.Drawing.Drawing2D.LinearGradientBrush(Me.ClientRectangle, Me.TopLeftColor.Color, Me.BottomRightColor.Color, System.Drawing.Drawing2D.LinearGradientMode.ForwardDiagonal)
            e.Graphics.FillRectangle(drawingBrush, Me.ClientRectangle)
        Catch

        Finally
            If Not drawingBrush Is Nothing Then
                drawingBrush.Dispose()
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Forces a full repaint so the gradient stretches to the new size instead of only painting the
    ''' newly exposed strip.
    ''' </summary>
    Private Sub _Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Resize
        Me.Refresh()
    End Sub

    ''' <summary>
    ''' Limpiar runs before Configuraciones, so the defaults are filled in before the stored colours
    ''' are applied.
    ''' </summary>
    Private Sub _Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        AsignarEventos(Me)
        Texto()
        Limpiar()
        Configuraciones()
    End Sub

    Private Sub Texto()
        Me.Label1.Text = "Desde Fecha"
        Me.Label2.Text = "Sucursal Materia Prima"
        Me.Label3.Text = "Sucursal Producto Terminado"
        Me.Label4.Text = "Producto"
        Me.Label10.Text = "Cantidad"

        ' Registered here, once per Load, so Salir sees key presses raised on the form itself.
        AddHandler MyBase.KeyPress, AddressOf Salir         ' FUNCION PARA SALIR DEL FORMULARIO 
    End Sub

    Private Sub Limpiar()
        Me.Fecha1.ResetText()
        Me.TextBox1.Text = ""
        Me.TextBox2.Text = ""
        Me.TextBox3.Text = ""

        Me.TxtMoneda1.Text = ""

        Me.Label5.Text = ""
        Me.Label6.Text = ""
        Me.Label7.Text = ""
        Me.Label9.Text = ""

        ' The date defaults to today's short date string in the current culture.
        Me.Fecha1.Text = Now.ToShortDateString
        ' Both branch boxes are prefilled with the current branch number. The Validated handlers
        ' are then called directly with Nothing arguments to set Tag and the description label, as
        ' if the user had left the field.
        Me.TextBox1.Text = funcion.Descripcion_Tabla("NUMSUCURSAL", "SUCURSAL", "CODSUCURSAL", SucCodigo, EmpCodigo)
        TextBox1_Validated(Nothing, Nothing)
        Me.TextBox2.Text = funcion.Descripcion_Tabla("NUMSUCURSAL", "SUCURSAL", "CODSUCURSAL", SucCodigo, EmpCodigo)
        TextBox2_Validated(Nothing, Nothing)
    End Sub

    ''' <summary>
    ''' Scans the "add" children of configuration/Usuario for keys made of the form name plus Color1
    ''' or Color2. For example, a form named ProduccionDesdeReceta looks for
    ''' "ProduccionDesdeRecetaColor1". Entries that don't match leave the designer colours. If the
    ''' file or either element is missing, the call throws.
    ''' </summary>
    Public Sub Configuraciones()
        Dim a As System.Reflection.Assembly = System.Reflection.Assembly.GetExecutingAssembly
        Dim p As String = a.Location
        Dim path As String = p
        path = System.IO.Path.GetDirectoryName(p)
        Dim f As New System.IO.FileInfo(path & "\ElriVo.xml")
        Dim doc As New System.Xml.XmlDocument()
        doc.Load(f.FullName)
        For Each node As System.Xml.XmlNode In doc("configuration")("Usuario")
            If node.Name = "add" Then
                If node.Attributes.GetNamedItem("key").Value = Me.Name.ToString & "Color1" Then
                    Me.TopLeftColor.Color = Global.Funcion.Funcion.AColor(node.Attributes.GetNamedItem("value").Value.ToString)
                    ' Caches the name explicitly so a later save writes the loaded colour even if
                    ' the user never changes it.
                    color1 = Me.TopLeftColor.Color.Name.ToString
                End If
                If node.Attributes.GetNamedItem("key").Value = Me.Name.ToString & "Color2" Then
                    Me.BottomRightColor.Color = Global.Funcion.Funcion.AColor(node.Attributes.GetNamedItem("value").Value.ToString)
                    color2 = Me.BottomRightColor.Color.Name.ToString
                End If
            End If
        Next
    End Sub

    ''' <summary>
    ''' These hold Color.Name values: a known colour name, or the hex ARGB string for a custom
    ''' colour. _Closing writes them back as text.
    ''' </summary>
    Private color1 As String
    Private color2 As String

    ''' <summary>
    ''' Only updates add entries that already exist, so a missing key is never created. The whole
    ''' file is saved on every close, even when nothing changed.
    ''' </summary>
    Private Sub _Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles MyBase.Closing
        Dim a As System.Reflection.Assembly = System.Reflection.Assembly.GetExecutingAssembly
        Dim p As String = a.Location
        Dim path As String = p
        path = System.IO.Path.GetDirectoryName(p)
        Dim f As New System.IO.FileInfo(path & "\ElriVo.xml")
        Dim doc As New System.Xml.XmlDocument()
        doc.Load(f.FullName)
        For Each Nodo As System.Xml.XmlNode In doc("configuration")("Usuario")
            If Nodo.Name = "add" Then
                If Nodo.Attributes.GetNamedItem("key").Value = Me.Name.ToString & "Color1" Then ' Color1
                    Nodo.Attributes.GetNamedItem("value").Value = color1
                End If
                If Nodo.Attributes.GetNamedItem("key").Value = Me.Name.ToString & "Color2" Then ' Color2
                    Nodo.Attributes.GetNamedItem("value").Value = color2
                End If
            End If
        Next
        doc.Save(f.FullName) 'guardo el archivo
    End Sub

    Private Sub Salir(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        ' 27 is Esc.
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If KeyAscii = 27 Then Me.Close()
    End Sub

    Private Sub cmdProcesar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdProcesar.Click
        Procesar()
    End Sub

    Private Sub Fecha1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Fecha1.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        ' 13 (Enter) moves to the next field. 42 ('*') shows the control's own message instead of
        ' typing the asterisk.
        If KeyAscii = 13 Then Me.TextBox1.Focus()
        If KeyAscii = 42 Then ' BUSCADOR
            Mensaje(Me.Fecha1.Mensaje)
            e.Handled = True
        End If
        ' Asc of a null character gives 0, and that key is swallowed.
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TextBox1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox1.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If KeyAscii = 13 Then Me.TextBox2.Focus()
        If KeyAscii = 42 Then ' BUSCADOR
            ' conexion con buscador
            MdBuscador.Buscar_Tabla("SUCURSAL", "DESSUCURSAL", "CODSUCURSAL", "NUMSUCURSAL", "Buscar Sucursal", "", "", "", "", "", "", "", "", "", "", "", "")
            ' Only a key other than "0" is applied. The key goes to Tag, which Procesar sends as
            ' the code, the number goes to Text, and the description goes to the label.
            If MdBuscador.Campo_clave_tablas <> "0" Then
                Me.TextBox1.Tag = MdBuscador.Campo_clave_tablas
                Me.TextBox1.Text = MdBuscador.Campo_numero_tablas
                Me.Label5.Text = MdBuscador.Campo_descripcion_tablas
            End If
            e.Handled = True
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TextBox2_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox2.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If KeyAscii = 13 Then Me.TextBox3.Focus()
        If KeyAscii = 42 Then ' BUSCADOR
            ' conexion con buscador
            MdBuscador.Buscar_Tabla("SUCURSAL", "DESSUCURSAL", "CODSUCURSAL", "NUMSUCURSAL", "Buscar Sucursal", "", "", "", "", "", "", "", "", "", "", "", "")
            If MdBuscador.Campo_clave_tablas <> "0" Then
                Me.TextBox2.Tag = MdBuscador.Campo_clave_tablas
                Me.TextBox2.Text = MdBuscador.Campo_numero_tablas
                Me.Label6.Text = MdBuscador.Campo_descripcion_tablas
            End If
            e.Handled = True
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TextBox3_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox3.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If KeyAscii = 13 Then Me.TxtMoneda1.Focus()
        If KeyAscii = 42 Then ' BUSCADOR
            ' conexion con buscador
            MdBuscador.Buscar_Tabla("PRODUCTOS P", "P.DESPRODUCTO", "P.CODPRODUCTO", "P.CODIGOBARRA", "Buscar Productos", "(SELECT COUNT(*) FROM PRODUCCIONFORMULA PF WHERE PF.CODPRODUCTO = P.CODPRODUCTO) > 0 AND CODEMPRESA = ", "", "", "P.CODIGOORIGINAL", "Código Original", "CONVERT(VARCHAR, P.FECHAINGRESO, 103)", "Receta", "", "", "", "", "")
            If MdBuscador.Campo_clave_tablas <> "0" Then
                Me.TextBox3.Tag = MdBuscador.Campo_clave_tablas
                Me.TextBox3.Text = MdBuscador.Campo_numero_tablas
                Me.Label7.Text = MdBuscador.Campo_descripcion_tablas
            End If
            e.Handled = True
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TxtMoneda1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda1.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If KeyAscii = 13 Then Me.cmdProcesar.Focus()
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Up and Down move focus around a loop: Fecha1, TextBox1, TextBox2, TextBox3, TxtMoneda1, then
    ''' back to Fecha1 at either end.
    ''' </summary>
    Private Sub Fecha1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Fecha1.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                Me.TxtMoneda1.Focus()
            Case Keys.Down
                Me.TextBox1.Focus()
        End Select
    End Sub

    Private Sub TextBox1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox1.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                Me.Fecha1.Focus()
            Case Keys.Down
                Me.TextBox2.Focus()
        End Select
    End Sub

    Private Sub TextBox2_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox2.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                Me.TextBox1.Focus()
            Case Keys.Down
                Me.TextBox3.Focus()
        End Select
    End Sub

    Private Sub TextBox3_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox3.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                Me.TextBox2.Focus()
            Case Keys.Down
                Me.TxtMoneda1.Focus()
        End Select
    End Sub

    Private Sub TxtMoneda1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtMoneda1.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                Me.TextBox3.Focus()
            Case Keys.Down
                Me.Fecha1.Focus()
        End Select
    End Sub

    Private Sub Fecha1_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Fecha1.Validated
        Mensaje(Me.Fecha1.Mensaje)
    End Sub

    Private Sub TextBox1_Validated(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox1.Validated
        ' The result is passed to Mensaje, and the resolved branch code goes into the TextBox Tag
        ' that Procesar reads.
        Mensaje(funcion.validacion_codigo_tabla_dependiente(cmdProcesar, Me.TextBox1, Me.Label5, "CODSUCURSAL", "SUCURSAL", "DESSUCURSAL", "NUMSUCURSAL", EmpCodigo))
    End Sub

    Private Sub TextBox2_Validated(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox2.Validated
        Mensaje(funcion.validacion_codigo_tabla_dependiente(cmdProcesar, Me.TextBox2, Me.Label6, "CODSUCURSAL", "SUCURSAL", "DESSUCURSAL", "NUMSUCURSAL", EmpCodigo))
    End Sub

    Private Sub TextBox3_Validated(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox3.Validated
        Dim CodMedida As Long
        Mensaje(funcion.validacion_codigo_tabla_dependiente(cmdProcesar, Me.TextBox3, Me.Label7, "CODPRODUCTO", "PRODUCTOS", "DESPRODUCTO", "CODIGOBARRA", EmpCodigo))
        ' A nonzero Tag means a product was resolved. Its unit-of-measure code is looked up, and
        ' the unit description is shown in Label9.
        If Me.TextBox3.Tag <> 0 Then
            CodMedida = funcion.Validar_Tabla("CODMEDIDA", "PRODUCTOS", "CODPRODUCTO", Me.TextBox3.Tag, EmpCodigo)
            Me.Label9.Text = funcion.Descripcion_Tabla("DESMEDIDA", "UNIDADMEDIDA", "CODMEDIDA", CodMedida, EmpCodigo)
        Else
            Me.Label9.Text = ""
        End If
    End Sub

    Private Sub Procesar()
        ' Each check stops at the first failure and puts the cursor on the offending field, so
        ' only one message appears per attempt.
        If Me.Fecha1.FechaCadena = "" Then
            Mensaje("Ingrese Fecha")
            Me.Fecha1.Focus()
            Exit Sub
        End If

        If Me.TextBox1.Text = "" Then
            Mensaje("Ingrese Sucursal Materia Prima")
            Me.TextBox1.Focus()
            Exit Sub
        End If

        If Me.TextBox2.Text = "" Then
            Mensaje("Ingrese Sucursal Producto Terminado")
            Me.TextBox2.Focus()
            Exit Sub
        End If

        If Me.TextBox3.Text = "" Then
            Mensaje("Ingrese Producto")
            Me.TextBox3.Focus()
            Exit Sub
        End If

        ' The quantity must pass IsNumeric because CDec below converts it and would throw on text.
        If Not IsNumeric(Me.TxtMoneda1.Text) Then
            Mensaje("Ingrese Cantidad")
            Me.TxtMoneda1.Focus()
            Exit Sub
        End If

        If MsgBox("¿Está seguro de realizar este proceso?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, "Producción") = MsgBoxResult.No _
        Then Exit Sub

        ' The form is repainted and then disabled, so no second click can start another insert
        ' while this one runs.
        Refresh()
        Me.Cursor = Cursors.WaitCursor
        Enabled = False
        Try
        ' Branch and product codes come from the Tags, and the branch descriptions come from the
        ' labels. True means the run was recorded. False is reported as there being no records to
        ' process.
        If objProduccion.InsertarProduccion(Me.Fecha1.FechaCadena, Me.TextBox1.Tag, Me.Label5.Text, Me.TextBox2.Tag, Me.Label6.Text, Me.TextBox3.Tag, CDec(Me.TxtMoneda1.Text), UsuCodigo, EmpCodigo) Then
            MsgBox("Proceso terminado", MsgBoxStyle.Information, "Producción")
        Else
            MsgBox("No existen registros para continuar con el Proceso", MsgBoxStyle.Information, "Producción")
        End If
        Finally
        Enabled = True
        Cursor = Cursors.Default
        End Try

        ' Focus returns to the date, ready for the next run, but only when no exception occurred.
        Me.Fecha1.Focus()
    End Sub

End Class
End Namespace

' Lets the user pick a date range and a product range and asks a production service to reverse the
' recipe production that falls in that range. On load the form fills its labels, clears its fields
' and reads its two gradient colours from ElriVo.xml beside the executing assembly. On closing it
' writes those colours back to the same file. Keyboard handlers chain focus from Fecha1 to Fecha2,
' TextBox1, TextBox2 and the process button, and '*' opens lookups. Procesar checks both ranges,
' asks for confirmation and disables the form while the reversal runs.
Imports System.Reflection
Imports System.Xml
Imports System.IO
Namespace Stock
Partial Public Class RevertirProduccionReceta

    ''' <summary>
    ''' Single instance kept for the life of the form; Procesar calls RevertirProduccion on it once
    ''' per run.
    ''' </summary>
    Dim sentProduccion As New SentProduccion.Produccion
    ''' <summary>
    ''' Colour names set only by ColorChanged and written into the XML file by _Closing under the
    ''' keys form name + "Color1" and form name + "Color2".
    ''' </summary>
    Dim color1 As String
    Dim color2 As String
#Region " Procedimientos de Windows "
    'procedimientos para manejo de botones y cosas de colores
    Private Sub ColorChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles BottomRightColor.ColorChanged, TopLeftColor.ColorChanged
        'redibujo el fondo del formulario con los nuevos colores.
        Me.Refresh()
        ' Color.Name gives a name that Configuraciones can turn back into a colour with
        ' Color.FromName on the next load.
        color1 = TopLeftColor.Color.Name.ToString
        color2 = BottomRightColor.Color.Name.ToString
    End Sub
    ''' <summary>
    ''' Fills the whole client area with a diagonal gradient from TopLeftColor to BottomRightColor,
    ''' so colour changes and resizes only need a Refresh to show.
    ''' </summary>
    Protected Overrides Sub OnPaintBackground(ByVal e As System.Windows.Forms.PaintEventArgs)
        '************************************************************************************
        'creo el pincel 
        '************************************************************************************
        Dim brush As Brush
        ' Errors while painting are swallowed by the empty Catch, so a failed brush leaves the
        ' background unpainted instead of ending the paint. Finally disposes the brush only when
        ' it was created.
        Try
            brush = New System.Drawing.Drawing2D.LinearGradientBrush(Me.ClientRectangle, TopLeftColor.Color, BottomRightColor.Color, System.Drawing.Drawing2D.LinearGradientMode.ForwardDiagonal)
            e.Graphics.FillRectangle(brush, Me.ClientRectangle)
        Catch
        Finally
            If Not brush Is Nothing Then
                brush.Dispose()
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Refreshing on every resize makes the gradient stretch to the new ClientRectangle.
    ''' </summary>
    Private Sub _Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Resize
        Me.Refresh()
    End Sub
#End Region

    ''' <summary>
    ''' Colours are loaded last, after Limpiar has set the fields.
    ''' </summary>
    Private Sub _Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        AsignarEventos(Me)
        Texto()
        Limpiar()
        Configuraciones()
    End Sub

    Private Sub Texto()
        Label1.Text = "Desde Fecha"
        Label2.Text = "Hasta Fecha"
        Label3.Text = "Desde Producto"
        Label5.Text = "Hasta Producto"
        ' Salir is attached here and not with Handles, so it only works once Texto has run during
        ' load.
        AddHandler Me.KeyPress, AddressOf Salir

    End Sub

    Private Sub Limpiar()
        Fecha1.ResetText()
        Fecha2.ResetText()
        TextBox1.Text = ""
        TextBox2.Text = ""
        Label4.Text = ""
        Label6.Text = ""
        ' ResetText clears the controls first, and then both dates start at today as a short date
        ' string in the current culture.
        Fecha1.Text = Now.ToShortDateString
        Fecha2.Text = Now.ToShortDateString
    End Sub

    ''' <summary>
    ''' Looks through the "add" nodes under configuration/Usuario and matches each "key" attribute
    ''' with the form's Name plus "Color1" or "Color2". Load throws if ElriVo.xml is missing, and
    ''' the loop assumes every add node has key and value attributes.
    ''' </summary>
    Sub Configuraciones()
        Dim co As Assembly = Assembly.GetExecutingAssembly()
        Dim ruta As String
        ruta = co.Location
        Dim algo As FileInfo
        algo = New FileInfo(System.IO.Path.GetDirectoryName(ruta) + "\ElriVo.xml")
        Dim xmlDocument As XmlDocument = New XmlDocument
        xmlDocument.Load(algo.FullName)
        Dim xmlNodo As XmlNode
        For Each xmlNodo In xmlDocument.Item("configuration").Item("Usuario")
            If xmlNodo.Name = "add" Then
                If xmlNodo.Attributes.GetNamedItem("key").Value = Me.Name.ToString & "Color1" Then
                    TopLeftColor.Color = System.Drawing.Color.FromName(xmlNodo.Attributes.GetNamedItem("value").Value.ToString)
                End If
                If xmlNodo.Attributes.GetNamedItem("key").Value = Me.Name.ToString & "Color2" Then
                    BottomRightColor.Color = System.Drawing.Color.FromName(xmlNodo.Attributes.GetNamedItem("value").Value.ToString)
                End If
            End If
        Next
    End Sub

    ''' <summary>
    ''' Reloads the file, overwrites only the value attributes of this form's two keys and saves the
    ''' whole document back. Keys that are not already in the file are not added.
    ''' </summary>
    Private Sub _Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles MyBase.Closing
        Dim co As Assembly = Assembly.GetExecutingAssembly()
        Dim ruta As String
        ruta = co.Location
        Dim algo As FileInfo
        algo = New FileInfo(System.IO.Path.GetDirectoryName(ruta) + "\ElriVo.xml")
        Dim xmlDocument As XmlDocument = New XmlDocument
        xmlDocument.Load(algo.FullName)
        Dim xmlNodo As XmlNode
        For Each xmlNodo In xmlDocument.Item("configuration").Item("Usuario")
            If xmlNodo.Name = "add" Then
                If xmlNodo.Attributes.GetNamedItem("key").Value = Me.Name.ToString & "Color1" Then
                    xmlNodo.Attributes.GetNamedItem("value").Value = color1
                End If
                If xmlNodo.Attributes.GetNamedItem("key").Value = Me.Name.ToString & "Color2" Then
                    xmlNodo.Attributes.GetNamedItem("value").Value = color2
                End If
            End If
        Next
        xmlDocument.Save(algo.FullName)
    End Sub

    Private Sub Salir(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        Dim tecla As Short
        tecla = Asc(e.KeyChar)
        ' Asc returns 27 for Escape, so Escape closes the form.
        If tecla = 27 Then
            Me.Close()
        End If
    End Sub

    Private Sub cmdProcesar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdProcesar.Click
        Procesar()
    End Sub

    ''' <summary>
    ''' Enter (13) moves on to Fecha2. '*' (42) shows the control's Mensaje and consumes the key,
    ''' and a zero character is consumed as well.
    ''' </summary>
    Private Sub Fecha1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Fecha1.KeyPress
        Dim tecla As Short
        tecla = Asc(e.KeyChar)
        If tecla = 13 Then
            Fecha2.Focus()
        End If
        If tecla = 42 Then
            Mensaje(Fecha1.Mensaje)
            e.Handled = True
        End If
        If tecla = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub Fecha2_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Fecha2.KeyPress
        Dim tecla As Short
        tecla = Asc(e.KeyChar)
        If tecla = 13 Then
            TextBox1.Focus()
        End If
        If tecla = 42 Then
            Mensaje(Fecha2.Mensaje)
            e.Handled = True
        End If
        If tecla = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TextBox1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox1.KeyPress
        Dim tecla As Short
        tecla = Asc(e.KeyChar)
        If tecla = 13 Then
            TextBox2.Focus()
        End If
        If tecla = 42 Then
            ' The lookup lists only products that have at least one PRODUCCIONFORMULA row. It
            ' returns the choice through the shared Campo_* variables, where "0" in
            ' Campo_clave_tablas means nothing was chosen, so the fields stay unchanged.
            Buscar_Tabla("PRODUCTOS P", "P.DESPRODUCTO", "P.CODPRODUCTO", "P.CODIGOBARRA", "Buscar Productos", "(SELECT COUNT(*) FROM PRODUCCIONFORMULA PF WHERE PF.CODPRODUCTO = P.CODPRODUCTO) > 0 AND CODEMPRESA = ", "", "", "P.CODIGOORIGINAL", "Código Original", "CONVERT(VARCHAR, P.FECHAINGRESO, 103)", "Ingreso", "", "", "", "", "")
            If Campo_clave_tablas <> "0" Then
                ' The key goes into Tag, but Procesar sends Text, which is the number shown to the
                ' user.
                TextBox1.Tag = Campo_clave_tablas
                TextBox1.Text = Campo_numero_tablas
                Label4.Text = Campo_descripcion_tablas
            End If
            e.Handled = True
        End If
        If tecla = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TextBox2_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox2.KeyPress
        Dim tecla As Short
        tecla = Asc(e.KeyChar)
        If tecla = 13 Then
            cmdProcesar.Focus()
        End If
        If tecla = 42 Then
            Buscar_Tabla("PRODUCTOS P", "P.DESPRODUCTO", "P.CODPRODUCTO", "P.CODIGOBARRA", "Buscar Productos", "(SELECT COUNT(*) FROM PRODUCCIONFORMULA PF WHERE PF.CODPRODUCTO = P.CODPRODUCTO) > 0 AND CODEMPRESA = ", "", "", "P.CODIGOORIGINAL", "Código Original", "CONVERT(VARCHAR, P.FECHAINGRESO, 103)", "Ingreso", "", "", "", "", "")
            If Campo_clave_tablas <> "0" Then
                TextBox2.Tag = Campo_clave_tablas
                TextBox2.Text = Campo_numero_tablas
                Label6.Text = Campo_descripcion_tablas
            End If
            e.Handled = True
        End If
        If tecla = 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Up and Down arrows move around a closed loop of the four inputs. Up from Fecha1 wraps to
    ''' TextBox2, and Down from TextBox2 wraps back to Fecha1.
    ''' </summary>
    Private Sub Fecha1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Fecha1.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox2.Focus()
            Case Keys.Down
                Fecha2.Focus()
        End Select
    End Sub

    Private Sub Fecha2_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Fecha2.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                Fecha1.Focus()
            Case Keys.Down
                TextBox1.Focus()
        End Select
    End Sub

    Private Sub Textbox1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox1.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                Fecha2.Focus()
            Case Keys.Down
                TextBox2.Focus()
        End Select
    End Sub

    Private Sub textbox2_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox2.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox1.Focus()
            Case Keys.Down
                Fecha1.Focus()
        End Select
    End Sub

    Private Sub Fecha1_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Fecha1.Validated
        Mensaje(Fecha1.Mensaje)
    End Sub

    Private Sub Fecha2_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Fecha2.Validated
        Mensaje(Fecha2.Mensaje)
    End Sub

    Private Sub TextBox1_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox1.Validated
        ' Called after the user leaves the field, with the TextBox and the Label that holds its
        ' description, and shows whatever message descripcion_rango returns.
        Mensaje(funcion.descripcion_rango(TextBox1, Label4, "CODIGOBARRA", "PRODUCTOS", "DESPRODUCTO", EmpCodigo))
    End Sub

    Private Sub TextBox2_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox2.Validated
        Mensaje(funcion.descripcion_rango(TextBox2, Label6, "CODIGOBARRA", "PRODUCTOS", "DESPRODUCTO", EmpCodigo))
    End Sub

    ''' <summary>
    ''' The ranges are checked only when both ends are filled, so an empty end is passed on as an
    ''' empty string. For example, Fecha1 10/05 and Fecha2 01/05 stops here with focus on Fecha2.
    ''' </summary>
    Private Sub Procesar()
        'preguntar si tiene algo en la fecha 
        If Fecha1.FechaCadena <> "" And Fecha2.FechaCadena <> "" Then
            If Fecha2.FechaDate < Fecha1.FechaDate Then
                Mensaje("La fecha debe ser mayor")
                Fecha2.Focus()
                Exit Sub
            End If
        End If

        'Preguntar si tiene algo en las tablas  
        If TextBox1.Text.Trim.Length <> 0 And TextBox2.Text.Trim.Length <> 0 Then
            ' The codes are compared as text, character by character, not as numbers. For example,
            ' "A20" > "A15" stops the run.
            If TextBox1.Text > TextBox2.Text Then
                Mensaje("El Hasta no puede ser menor al desde. Favor Verifique....")
                TextBox2.Focus()
                Exit Sub
            End If
        End If

        ' Choosing No leaves the form as it was, before anything is disabled.
        If MsgBox("¿Está seguro de realizar este proceso?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, "Revertir Producción") = MsgBoxResult.No Then
            Exit Sub
        End If

        'Actualizar el formulario
        MDI.Refresh()
        Me.Refresh()
        ' The form is disabled and shows a wait cursor during the call, and Finally restores both
        ' even if RevertirProduccion throws. The exception then still leaves this method, so
        ' Fecha1 does not get focus.
        Me.Cursor = Cursors.WaitCursor
        Me.Enabled = False
        Try
            ' True means the reversal ran. False is reported as having no records to process.
            If sentProduccion.RevertirProduccion(Fecha1.FechaCadena, Fecha2.FechaCadena, TextBox1.Text, TextBox2.Text, UsuCodigo, EmpCodigo) = True Then
                MsgBox("Proceso terminado", MsgBoxStyle.OkOnly + MsgBoxStyle.Information, "Revertir Producción")
            Else
                MsgBox("No existen registros para continuar con el Proceso", MsgBoxStyle.OkOnly + MsgBoxStyle.Information, "Revertir Producción")
            End If
        Finally
            Me.Enabled = True
            Me.Cursor = Cursors.Default
        End Try
        Fecha1.Focus()
    End Sub

End Class
End Namespace

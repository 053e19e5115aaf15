' Edits a product's original code (CODIGOORIGINAL) on a gradient-painted form whose window state
' and two gradient colours are restored from ElriVo.xml on load and written back on close. The
' user picks a product into TextBox1 through the search dialog, types the new code in TextBox2,
' and Grabar sends TextBox1.Tag, the text and EmpCodigo to objProducto.ModificaCODIGOORIGINAL.
' _Load sets things up in a fixed order: Texto creates the DataTables that Grabar later
' repositions, then Configuraciones, then Limpiar. Colour choices flow from ColorChanged into
' Color1 and Color2, which _Closing saves. Keystroke handlers move focus between the two boxes and
' the save button.
Imports System.Drawing.Drawing2D
Imports System.IO
Imports System.Xml
Imports Reportes

Namespace Stock
Partial Public Class ProductoMasivo
    Inherits System.Windows.Forms.Form

    Dim objProducto As New SentProducto.Producto
    ''' <summary>
    ''' Set back to True after every save or cancel; nothing in this class reads it.
    ''' </summary>
    Dim CargarDatos As Boolean = True
    Private dtCodigo, dtDescripcion As DataTable
    ''' <summary>
    ''' Report order for infTipoCliente: 0 is the default, and cmdReporte_MouseDown sets 1 when the
    ''' user types 2.
    ''' </summary>
    Dim tipo As Integer
    Private Color1 As String
    Private Color2 As String
    Private Sub ColorChanged(ByVal sender As Object, ByVal e As EventArgs) Handles TopLeftColor.ColorChanged, BottomRightColor.ColorChanged

        Me.Refresh()

        ' Colours are kept by name so that _Closing can write them to the settings file and
        ' Configuraciones can rebuild them with Funcion.AColor.
        Color1 = TopLeftColor.Color.Name.ToString()
        Color2 = BottomRightColor.Color.Name.ToString()
    End Sub

    Protected Overrides Sub OnPaintBackground(ByVal e As System.Windows.Forms.PaintEventArgs)

        Dim pincel As Brush

        Try
            ' A zero-sized client area, as when the form is minimised, makes the brush constructor
            ' throw; the empty Catch skips the paint instead of failing it.
            pincel = New LinearGradientBrush(Me.ClientRectangle, Me.TopLeftColor.Color, Me.BottomRightColor.Color, LinearGradientMode.ForwardDiagonal)
            e.Graphics.FillRectangle(pincel, Me.ClientRectangle)
        Catch
        Finally
            ' pincel stays Nothing when the constructor threw, so it is checked before Dispose.
            If (Not pincel Is Nothing) Then
                pincel.Dispose()
            End If
        End Try

    End Sub

    Private Sub _Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Resize
        ' Repaints the whole client area so the diagonal gradient is redrawn to fit the new size
        ' rather than only the exposed strip.
        Me.Refresh()
    End Sub

    Private Sub Configuraciones()
        Dim miAsm As System.Reflection.Assembly
        miAsm = System.Reflection.Assembly.GetExecutingAssembly
        Dim ruta As String = miAsm.Location
        ruta = IO.Path.GetDirectoryName(ruta)
        ' The settings file must sit beside the running assembly; Load throws if it is missing.
        Dim DOCFichero As New IO.FileInfo(ruta + "\ElriVo.xml")


        Dim xmlColorFondo As New XmlDocument

        xmlColorFondo.Load(DOCFichero.FullName)


        Dim nodo As XmlNode
        ' Keys are built from the form's Name, so a form named ProductoMasivo reads entries
        ' ProductoMasivo (value 1 means maximised), ProductoMasivoColor1 and ProductoMasivoColor2.
        For Each nodo In xmlColorFondo("configuration")("Usuario")
            If nodo.Name = "add" Then

                If nodo.Attributes.GetNamedItem("key").Value = Me.Name.ToString Then
                    If nodo.Attributes.GetNamedItem("value").Value = "1" Then
                        Me.WindowState = FormWindowState.Maximized

                    Else
                        Me.WindowState = FormWindowState.Normal

                    End If

                End If

                If nodo.Attributes.GetNamedItem("key").Value = Me.Name.ToString + "Color1" Then
                    Me.TopLeftColor.Color = Global.Funcion.Funcion.AColor(nodo.Attributes.GetNamedItem("value").Value.ToString)
                    ' Color1 is refreshed from the loaded colour, so _Closing writes back the
                    ' stored value even if the user never changes it.
                    Color1 = Me.TopLeftColor.Color.Name.ToString
                End If

                If nodo.Attributes.GetNamedItem("key").Value = Me.Name.ToString + "Color2" Then
                    Me.BottomRightColor.Color = Global.Funcion.Funcion.AColor(nodo.Attributes.GetNamedItem("value").Value.ToString)
                    Color2 = Me.BottomRightColor.Color.Name.ToString
                End If


            End If
        Next

    End Sub

    Private Sub _Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles Me.Closing


        Dim miAsm As System.Reflection.Assembly
        miAsm = System.Reflection.Assembly.GetExecutingAssembly
        Dim ruta As String = miAsm.Location
        ruta = IO.Path.GetDirectoryName(ruta)
        Dim DOCFichero As New IO.FileInfo(ruta + "\ElriVo.xml")

        Dim xmlColorFondo As New XmlDocument
        xmlColorFondo.Load(DOCFichero.FullName)


        Dim nodo As XmlNode
        ' Only existing add entries are updated; a key missing from the file is never created, so
        ' that setting is never saved.
        For Each nodo In xmlColorFondo("configuration")("Usuario")
            If nodo.Name = "add" Then

                If nodo.Attributes.GetNamedItem("key").Value = Me.Name.ToString Then
                    If Me.WindowState = FormWindowState.Maximized Then
                        nodo.Attributes.GetNamedItem("value").Value = "1"
                    Else
                        nodo.Attributes.GetNamedItem("value").Value = "0"
                    End If

                End If
                If nodo.Attributes.GetNamedItem("key").Value = Me.Name.ToString + "Color1" Then
                    nodo.Attributes.GetNamedItem("value").Value = Color1
                End If

                If nodo.Attributes.GetNamedItem("key").Value = Me.Name.ToString + "Color2" Then
                    nodo.Attributes.GetNamedItem("value").Value = Color2
                End If


            End If
        Next


        ' Save overwrites the whole file, so the other forms' entries are written back unchanged.
        xmlColorFondo.Save(DOCFichero.FullName)

    End Sub
    Private Sub Salir(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        Dim KeyAscii As Short = Asc(e.KeyChar)
        ' Attached to the form's KeyPress in Texto, so Escape closes the form.
        If KeyAscii = Keys.Escape Then
            Me.Close()
        End If
    End Sub


    Private Sub HabilitarBotones()
        cmdGrabar.Enabled = True
        cmdCancelar.Enabled = True

    End Sub

    Private Sub DeshabilitarBotones()
        cmdGrabar.Enabled = True
        cmdCancelar.Enabled = True

    End Sub

    Private Sub VerificarDatos()


    End Sub

    Private Sub Limpiar()
        ' Tag 0 marks that no product is selected; Grabar passes this Tag as the product key.
        TextBox1.Tag = 0
        TextBox1.Text = ""
        TextBox2.Text = ""
        Label3.Text = ""
        TextBox1.Focus()


    End Sub

    Private Sub Texto()
        ' Grabar moves the binding position of dtCodigo, so these tables must exist before any
        ' save, which is why _Load runs Texto early.
        dtCodigo = New DataTable("CODIGO")
        dtDescripcion = New DataTable("DESCRIPCION")
        Me.Label1.Text = "Código"
        Me.Label2.Text = "Descripción"

        Me.cmdGrabar.Text = "&Grabar"
        Me.cmdCancelar.Text = "&Cancelar"


        Tool1.SetToolTip(Me.cmdGrabar, "Graba los datos introducidos")
        Tool1.SetToolTip(Me.cmdCancelar, "Cancela la acción actual")

        ' Added here and not by Handles, so the Escape handler is attached once, when _Load calls
        ' Texto.
        AddHandler KeyPress, AddressOf Salir
    End Sub

    Private Sub _Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load

        ' AsignarEventos runs first, before labels, settings and clearing are applied.
        AsignarEventos(Me)
        Texto()
        ' Window state and colours are applied before the form first shows, so the gradient paints
        ' with the saved colours.
        Configuraciones()
        HabilitarBotones()
        Limpiar()
        TextBox1.Focus()

    End Sub

    Private Sub cmdNuevo_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        Nuevo()
    End Sub

    Private Sub cmdGrabar_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdGrabar.Click
        Grabar()
    End Sub

    Private Sub cmdCancelar_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdCancelar.Click
        Cancelar()
    End Sub

    Private Sub cmdReporte_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        infTipoCliente()
    End Sub

    Private Sub Nuevo()

        DeshabilitarBotones()
        Limpiar()
        TextBox1.Focus()

    End Sub
    Private Sub Grabar()
        ' Both boxes must hold non-blank text before anything is sent to objProducto.
        If TextBox1.Text.Trim = "" Then
            Mensaje("Ingrese un código")
            TextBox1.Focus()
        ElseIf TextBox2.Text.Trim = "" Then
            Mensaje("Ingrese un código original")
            TextBox2.Focus()
        Else
            ' TextBox1.Tag is the product key; TextBox2.Text is stored untrimmed as the new
            ' original code.
            If objProducto.ModificaCODIGOORIGINAL(TextBox1.Tag, TextBox2.Text, EmpCodigo) = True Then

                Mensaje("Registro guardado correctamente")

            Else

                Mensaje("El registro no se ha guardado")
                ' On failure, return early and leave the text boxes and buttons as they are, so
                ' the user can retry.
                Return
            End If
            TextBox1.ReadOnly = False
            HabilitarBotones()
            CargarDatos = True
            ' In modify mode only the caption is reset; otherwise the form is cleared and the
            ' position moves to the last row of dtCodigo (Count - 1).
            If Me.cmdGrabar.Text = "&Grabar Mod." Then
                Me.cmdGrabar.Text = "&Grabar"

            Else
                Limpiar()
                VerificarDatos()
                BindingContext(dtCodigo).Position = BindingContext(dtCodigo).Count - 1
            End If

        End If

    End Sub

    ''' <summary>
    ''' Same reset steps as the end of a successful Grabar, with no save and no move of the binding
    ''' position.
    ''' </summary>
    Private Sub Cancelar()

        TextBox1.ReadOnly = False
        HabilitarBotones()
        CargarDatos = True
        If Me.cmdGrabar.Text = "&Grabar Mod." Then
            Me.cmdGrabar.Text = "&Grabar"

        Else
            Limpiar()
            VerificarDatos()
        End If

    End Sub

    Private Sub LimpiarDatabinds()

        Me.DataBindings.Clear()
        TextBox1.DataBindings.Clear()
        TextBox2.DataBindings.Clear()


    End Sub

    Private Sub TextBox1_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox1.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        ' 42 is the asterisk: it opens the product search only while Grabar is enabled, and is
        ' always swallowed so it never appears in the code.
        If KeyAscii = 42 Then
            If cmdGrabar.Enabled = True Then
                BuscarProductos()
            End If
            e.Handled = True
        End If
        'ENTER
        If KeyAscii = 13 Then

            ' Enter on an empty code opens the search; Enter with a code moves on to the
            ' original-code box.
            If TextBox1.Text.Trim = "" Then


                BuscarProductos()

            Else

                TextBox2.Focus()

            End If

        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub


    Private Sub TextBox2_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        Dim KeyAscii As Short = Asc(e.KeyChar)


        ' Any character not found in StringCadena is turned into 0 and then swallowed below; Enter
        ' only moves focus if StringCadena contains it.
        If InStr(StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else

            'ENTER
            If KeyAscii = Keys.Enter Then
                cmdGrabar.Focus()
            End If
        End If
        If KeyAscii = 42 Then
            If cmdGrabar.Enabled = True Then
                cmdGrabar.Focus()
            End If
            e.Handled = True
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TextBox1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox1.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox2.Focus()
                e.Handled = True
            Case Keys.Down
                TextBox2.Focus()
                e.Handled = True

        End Select
    End Sub

    Private Sub TextBox2_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs)
        Select Case e.KeyCode
            Case Keys.Up
                TextBox1.Focus()
                e.Handled = True
            Case Keys.Down
                TextBox1.Focus()
                e.Handled = True

        End Select
    End Sub

    Private Sub TextBox1_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox1.Validated
        ' Passes the save button, the code box, the description label and the PRODUCTOS columns to
        ' the shared validator, and shows whatever text it returns.
        Mensaje(funcion.validacion_codigo_tabla_dependiente(cmdGrabar, TextBox1, Label3, "CODPRODUCTO", "PRODUCTOS", "DESPRODUCTO", "CODIGOBARRA", EmpCodigo))
    End Sub


    Private Sub infTipoCliente()



        Ver = New VerInformes()
        reporte = New infTipoCliente
        ' The data set is built with the order chosen by right-clicking the report button, or the
        ' default 0.
        reporte.SetDataSource(informe.infTipoCliente(tipo))
        Ver.MyCrystalReportViewer1.DisplayGroupTree = False
        Ver.MyCrystalReportViewer1.ReportSource = reporte
        Ver.WindowState = FormWindowState.Maximized
        Ver.Show()

    End Sub
    Private Sub cmdReporte_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs)
        If e.Button = Windows.Forms.MouseButtons.Right Then

            ' Typing 2 selects numeric order (tipo 1); other numeric answers keep alphabetical
            ' order (tipo 0).
            Select Case InputBox("Ingrese el orden del reporte" + vbCrLf + "1 Orden Alfabético" + vbCrLf + "2 Orden Numerico")

                Case 2
                    tipo = 1

                Case Else

                    tipo = 0
            End Select
        End If
    End Sub

    Private Sub Label4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Label4.Click

    End Sub

    Private Sub TextBox1_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox1.TextChanged

    End Sub
    Public Sub BuscarProductos()

        ' The extra column sums CANTIDAD across all PRODUCTOSUCURSAL rows of the product; ISNULL
        ' gives 0 when it has no branch rows.
        Buscar_Tabla_Ultimo("PRODUCTOS PRO", "MAX(PRO.DESPRODUCTO)", "MAX(PRO.CODPRODUCTO)", "MAX(PRO.CODIGOBARRA)", "Buscar Producto", "PRO.CODEMPRESA = ", "PRO.CODPRODUCTO", "", "ISNULL((SELECT STR(SUM(PS.CANTIDAD),18,0) FROM PRODUCTOSUCURSAL PS WHERE PRO.CODPRODUCTO = PS.CODPRODUCTO),0)", "Cantidad", "", "", "", "", "", "")


        ' Campo_clave_tablas is nonzero only when a row was picked, so closing the search leaves
        ' the boxes unchanged.
        If Campo_clave_tablas <> 0 Then

            TextBox1.Text = Campo_numero_tablas
            Label3.Text = Campo_descripcion_tablas
            ' Fetches the product's current original code so the user edits it in place; an empty
            ' result means none is stored, and the message below reports it.
            TextBox2.Text = funcion.Descripcion_Tabla("CODIGOORIGINAL", "PRODUCTOS", "CODPRODUCTO", Campo_clave_tablas, EmpCodigo, True)
            If TextBox2.Text = "" Then
                Mensaje("Este Producto NO tiene un código original")
            End If

        End If

    End Sub

    Private Sub TextBox2_TextChanged(sender As Object, e As EventArgs) Handles TextBox2.TextChanged

    End Sub

    Private Sub TextBox2_Validated(sender As Object, e As EventArgs) Handles TextBox2.Validated
        ' TextBox2 is passed twice, once as the control to check and once as the control to report
        ' on, against the CODIGOORIGINAL column of PRODUCTOS.
        Mensaje(funcion.crear_validated_codigo(Me.cmdGrabar, Me.TextBox2, Me.TextBox2, "CODPRODUCTO", "PRODUCTOS", "CODIGOORIGINAL", EmpCodigo))
    End Sub

    Private Sub TextBox2_KeyPress1(sender As Object, e As KeyPressEventArgs) Handles TextBox2.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)


        ' Same filter as TextBox2_KeyPress, without its asterisk handling: characters outside
        ' StringCadena are dropped, and Enter, if allowed, jumps to the save button.
        If InStr(StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else

            'ENTER
            If KeyAscii = Keys.Enter Then
                cmdGrabar.Focus()
            End If
        End If

        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TextBox2_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles TextBox2.Validating

    End Sub

    Private Sub TextBox2_KeyDown1(sender As Object, e As KeyEventArgs) Handles TextBox2.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox1.Focus()
                e.Handled = True
            Case Keys.Down
                ' Down goes to the save button instead of back to TextBox1, so Up and Down act as
                ' previous and next.
                cmdGrabar.Focus()
                e.Handled = True
        End Select
    End Sub
End Class
End Namespace

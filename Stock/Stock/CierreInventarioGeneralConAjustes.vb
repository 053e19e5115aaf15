' Runs the general inventory close with adjustments for one branch and date, after the user
' confirms in a dialog. On load it clears the fields, restores the window state and gradient
' colours from ElriVo.xml, restyles the form's direct child controls, and defaults the branch to
' the session branch and the date to today. On closing it writes the window state and colour names
' back to the same file. The branch code travels in TextBox2.Tag, while Text holds the branch
' number; the close routine receives the Tag. Option Compare Text makes the = comparisons and
' InStr calls in this file ignore case.
Option Compare Text

Namespace stock
Partial Public Class CierreInventarioGeneralConAjustes

    Private sentFuncion As New Funcion.Funcion
    Private sentInventario As New SentInventario.Inventario
    Dim DesdeDiario As Long
    Dim HastaDiario As Long
    Dim Color1 As String
    Dim Color2 As String

    Public Sub Mensaje(ByVal mensaje_a_desplegar As String)
        ' A text of exactly "0" shows nothing. This lets TextBox2_Validated pass a validation
        ' result straight through, and no popup appears when that result is "0".
        If mensaje_a_desplegar <> "0" Then
            WinPopup1.WinPopupAutoShow = True
            WinPopup1.WinPopupTitulo = "ElriVo"
            WinPopup1.WinPopupMensaje = mensaje_a_desplegar
            WinPopup1.WinPopupGosthSpeed = 25
            WinPopup1.WinPopupGosth = True
            WinPopup1.WinPopupAutoHide = True
        End If
    End Sub

    ''' <summary>
    ''' The colour names kept here are what the Closing handler writes back to ElriVo.xml, and
    ''' Configuraciones reads them back with Color.FromName.
    ''' </summary>
    Private Sub ColorChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TopLeftColor.ColorChanged, BottomRightColor.ColorChanged
        ' Refresh repaints the form, so OnPaintBackground redraws the gradient with the new
        ' colours at once. The names are then kept for the Closing handler.
        Me.Refresh()
        Color1 = TopLeftColor.Color.Name.ToString
        Color2 = BottomRightColor.Color.Name.ToString
    End Sub

    Protected Overrides Sub OnPaintBackground(ByVal e As System.Windows.Forms.PaintEventArgs)

        ' The base background is never painted, so the form's background is only this diagonal
        ' gradient from the top-left colour to the bottom-right colour.
        Dim lgBrush As System.Drawing.Brush = Nothing
        Try
            Try
                lgBrush = New System.Drawing.Drawing2D.LinearGradientBrush(Me.ClientRectangle, Me.TopLeftColor.Color, Me.BottomRightColor.Color, System.Drawing.Drawing2D.LinearGradientMode.ForwardDiagonal)
                e.Graphics.FillRectangle(lgBrush, Me.ClientRectangle)
            Catch
            End Try
        Finally
            If lgBrush IsNot Nothing Then lgBrush.Dispose()
        End Try

    End Sub

    Private Sub AsignarEventos(ByVal elControl As Windows.Forms.Control)
        Dim sentFuncion As New Funcion.Funcion
        Dim tamano As Single
        Dim tamanoEtiqueta As Single

        Dim tamanoBoton As Single
        Dim tamanoExtra As Single
        ' Each configured size is raised by a quarter point, so a TAMANO1 of 8 gives 8.25.
        tamano = TAMANO1 + 0.25
        tamanoEtiqueta = TAMANO2 + 0.25
        tamanoBoton = TAMANO3 + 0.25
        tamanoExtra = TAMANO4 + 0.25

        ' Only the direct children of elControl are visited, with no recursion. When called with
        ' Me, controls nested inside a GroupBox keep their design-time font and colour and get no
        ' Esc handler.
        For Each ctl As Control In elControl.Controls
            ' Every direct child gets Salir on KeyPress, so Esc closes the form from any of them.
            ' TextBox2 and TextBox4 also keep their own KeyPress handlers.
            AddHandler ctl.KeyPress, AddressOf Salir
            ' Matching is by exact runtime class name, ignoring case. A subclass with any other
            ' name is left untouched.
            If ctl.GetType.Name = "TextBox" Or ctl.GetType.Name = "RadioButton" Or ctl.GetType.Name = "TxtConta" Or ctl.GetType.Name = "ComboBox" Or ctl.GetType.Name = "TxtMoneda" Then
                ctl.Font = New Font("Microsoft Sans Serif", tamano, FontStyle.Regular, GraphicsUnit.Point, CType(0, Byte))
                ' The three results become the red, green and blue channels. CByte throws if any
                ' of them falls outside 0 to 255.
                ctl.ForeColor = Color.FromArgb(CByte(sentFuncion.ColorRed(CONCOLOR1)), CByte(sentFuncion.ColorGreen(CONCOLOR1)), CByte(sentFuncion.ColorBlue(CONCOLOR1)))
            End If
            If ctl.GetType.Name = "Label" Or ctl.GetType.Name = "GroupBox" Then
                ctl.Font = New Font("Microsoft Sans Serif", tamanoEtiqueta, FontStyle.Regular, GraphicsUnit.Point, CType(0, Byte))
                ctl.ForeColor = Color.FromArgb(CByte(sentFuncion.ColorRed(CONCOLOR2)), CByte(sentFuncion.ColorGreen(CONCOLOR2)), CByte(sentFuncion.ColorBlue(CONCOLOR2)))
            End If
            If ctl.GetType.Name = "CheckBox" Then
                ctl.Font = New Font("Microsoft Sans Serif", tamano, FontStyle.Regular, GraphicsUnit.Point, CType(0, Byte))
                ctl.ForeColor = Color.FromArgb(CByte(sentFuncion.ColorRed(CONCOLOR4)), CByte(sentFuncion.ColorGreen(CONCOLOR4)), CByte(sentFuncion.ColorBlue(CONCOLOR4)))
            End If
            If ctl.GetType.Name = "Button" Then
                ctl.Font = New Font("Microsoft Sans Serif", tamanoBoton, FontStyle.Regular, GraphicsUnit.Point, CType(0, Byte))
                ctl.ForeColor = Color.FromArgb(CByte(sentFuncion.ColorRed(CONCOLOR3)), CByte(sentFuncion.ColorGreen(CONCOLOR3)), CByte(sentFuncion.ColorBlue(CONCOLOR3)))
            End If
        Next

    End Sub

    ''' <summary>
    ''' Needs ElriVo.xml beside the executable with a configuration/Usuario element. A missing
    ''' file, element or key attribute throws.
    ''' </summary>
    Public Sub Configuraciones()
        Dim dirx As New System.IO.FileInfo(System.IO.Path.GetDirectoryName(System.Reflection.Assembly.GetExecutingAssembly.Location) & "\ElriVo.xml")
        Dim doc As New Xml.XmlDocument()
        doc.Load(dirx.FullName)
        ' Only "add" elements are read, so comments and other nodes under Usuario are skipped.
        ' Keys are compared without regard to case.
        For Each miNodo As Xml.XmlNode In doc("configuration")("Usuario")
            If miNodo.Name = "add" Then
                If miNodo.Attributes.GetNamedItem("key").Value = "CierreInventarioGeneral" Then
                    ' Only "1" maximizes the window. Any other value, including an empty one,
                    ' gives the normal window state.
                    If miNodo.Attributes.GetNamedItem("value").Value = "1" Then
                        WindowState = FormWindowState.Maximized

                    Else
                        WindowState = FormWindowState.Normal
                    End If

                End If
                If miNodo.Attributes.GetNamedItem("key").Value = "CierreInventarioGeneralColor1" Then
                    TopLeftColor.Color = System.Drawing.Color.FromName(miNodo.Attributes.GetNamedItem("value").Value.ToString)
                    ' Color1 and Color2 are set here so that Closing writes the loaded colours
                    ' back unchanged when the user never touches the colour pickers.
                    Color1 = TopLeftColor.Color.Name.ToString
                End If
                If miNodo.Attributes.GetNamedItem("key").Value = "CierreInventarioGeneralColor2" Then
                    BottomRightColor.Color = System.Drawing.Color.FromName(miNodo.Attributes.GetNamedItem("value").Value.ToString)
                    Color2 = BottomRightColor.Color.Name.ToString
                End If

            End If
        Next

    End Sub

    Private Sub CierreInventarioGeneralConAjustes_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Limpiar runs first because it empties TextBox2 and TextBox4, which are then filled
        ' below. AsignarEventos follows Configuraciones, so the styling is applied after the saved
        ' window state is restored.
        Limpiar()
        Configuraciones()
        AsignarEventos(Me)
        ' The session branch becomes the default. Its code goes into the Tag that Cerrar and
        ' CerrarConAjustes read, its number into the Text, and its description into Label5.
        TextBox2.Tag = SucCodigo
        TextBox2.Text = sentFuncion.Descripcion_Tabla("NUMSUCURSAL", "SUCURSAL", "CODSUCURSAL", SucCodigo, EmpCodigo, True)
        Label5.Text = sentFuncion.Descripcion_Tabla("DESSUCURSAL", "SUCURSAL", "CODSUCURSAL", SucCodigo, EmpCodigo, True)
        TextBox4.Text = funFecha
        CheckBox1.Text = "Incluye Pendientes de Entrega"
        cmdCierre.Focus()
    End Sub

    Private Sub CierreInventarioGeneralConAjustes_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles Me.Closing
        ' Rewrites ElriVo.xml in place. Only keys already in the file are updated, and none are
        ' added.
        Dim dirx As New System.IO.FileInfo(System.IO.Path.GetDirectoryName(System.Reflection.Assembly.GetExecutingAssembly.Location) & "\ElriVo.xml")
        Dim doc As New Xml.XmlDocument()
        doc.Load(dirx.FullName)

        For Each miNodo As Xml.XmlNode In doc("configuration")("Usuario")
            If miNodo.Name = "add" Then
                If miNodo.Attributes.GetNamedItem("key").Value = "CierreInventarioGeneral" Then
                    ' The value 2 is FormWindowState.Maximized. A minimized form is saved as "0",
                    ' so it reopens in the normal state.
                    If WindowState = 2 Then
                        miNodo.Attributes.GetNamedItem("value").Value = "1"
                    Else
                        miNodo.Attributes.GetNamedItem("value").Value = "0"
                    End If

                End If
                If miNodo.Attributes.GetNamedItem("key").Value = "CierreInventarioGeneralColor1" Then
                    miNodo.Attributes.GetNamedItem("value").Value = Color1
                End If
                If miNodo.Attributes.GetNamedItem("key").Value = "CierreInventarioGeneralColor2" Then
                    miNodo.Attributes.GetNamedItem("value").Value = Color2
                End If
            End If
        Next
        doc.Save(dirx.FullName)
    End Sub

    Private Sub Salir(ByVal sender As Object, ByVal e As KeyPressEventArgs)
        Dim Keyascii As Short = CShort(Asc(e.KeyChar))
        ' Character code 27 is the Esc key.
        If Keyascii = 27 Then
            Me.Close()
        End If
    End Sub

    Private Function funFecha() As String
        ' Day and month are zero-padded to two digits and the year has four. The slash is appended
        ' literally, whatever the culture's date separator.
        funFecha = Format(Now, "dd")
        funFecha = funFecha & "/" & Format(Now, "MM")
        funFecha = funFecha & "/" & Format(Now, "yyyy")

    End Function

    Private Sub Limpiar()
        TextBox2.Text = ""
        TextBox4.Text = ""
        ' The pending-deliveries option starts checked. Its value is passed to the close routine
        ' as a boolean.
        CheckBox1.Checked = True
        'Etiquetas de aletencion
        Label1.Text = "REALICE BACKUP DE LOS DATOS ANTES DE CORRER ESTE PROCESO"
        Label2.Text = "SOLO REALICE ESTE PROCESO UNA VEZ QUE SE HAYAN GRABADO Y" & vbNewLine
        Label2.Text &= " VERIFICADO TODOS LOS DATOS REFERENTES AL INVENTARIO "
    End Sub

    Private Sub TextBox2_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox2.KeyPress
        Dim Keyascii As Short = CShort(Asc(e.KeyChar))
        ' Any key not found in StringCadena is swallowed, with case ignored. Control keys such as
        ' Backspace survive only if StringCadena contains them.
        If InStr(StringCadena, Chr(Keyascii)) = 0 Then
            Keyascii = 0
        Else
            ' Enter moves focus to the close button but is not marked handled.
            If Keyascii = 13 Then cmdCierre.Focus()
            If Keyascii = 42 Then
                ' An asterisk opens the branch lookup. A nonzero key returned by the lookup
                ' replaces the branch code, number and description. A zero key leaves the fields
                ' as they were, and the asterisk itself is never typed.
                Buscar_Tabla_Ultimo("SUCURSAL", "DESSUCURSAL", "CODSUCURSAL", "NUMSUCURSAL", "Sucursal", "", "", "", "", "", "", "", "", "", "", "", "", "")
                If Campo_clave_tablas <> 0 Then
                    TextBox2.Tag = Campo_clave_tablas
                    TextBox2.Text = Campo_numero_tablas
                    Label5.Text = Campo_descripcion_tablas
                End If
                Keyascii = 0
            End If
        End If
        If Keyascii = 0 Then e.Handled = True

    End Sub

    Private Sub TextBox4_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox4.KeyPress
        Dim Keyascii As Short = CShort(Asc(e.KeyChar))
        If InStr(StringCadena, Chr(Keyascii)) = 0 Then
            Keyascii = 0
        Else
            If Keyascii = 13 Then cmdCierre.Focus()
            ' An asterisk replaces the whole date with today's date instead of being typed.
            If Keyascii = 42 Then
                TextBox4.Text = funFecha()
                Mensaje("Fecha de hoy cargada como fecha de Cierre")
                e.Handled = True
            End If
        End If
        If Keyascii = 0 Then e.Handled = True
    End Sub

    Private Sub TextBox2_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox2.KeyDown
        Select Case (e.KeyCode)
            ' Up and Down both jump to the other text box, since the form has only these two
            ' inputs.
            Case Keys.Up, Keys.Down
                TextBox4.Focus()
        End Select
    End Sub

    Private Sub TextBox4_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox4.KeyDown
        Select Case (e.KeyCode)
            Case Keys.Up, Keys.Down
                TextBox2.Focus()
        End Select
    End Sub

    Private Sub cmdCancelar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Me.Close()
    End Sub

    Private Sub TextBox2_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox2.Validated
        ' The validation call gets the button, the text box and the description label. Its
        ' returned text is shown unless it is "0".
        Mensaje(sentFuncion.validacion_codigo_tabla_dependiente(cmdCierre, TextBox2, Label5, "CODSUCURSAL", "SUCURSAL", "DESSUCURSAL", "NUMSUCURSAL", EmpCodigo))
    End Sub

    Private Sub TextBox4_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox4.Validated
        ' A blank date passes this check and is handed on to the close routine as empty text. Any
        ' other text must satisfy IsDate, which parses it with the current culture.
        If TextBox4.Text.Trim <> "" Then
            If Not IsDate(TextBox4.Text) Then
                Mensaje("No ha ingresado una fecha correcta")
                ' Focus is sent back to the date box, but the invalid text stays in place.
                TextBox4.Focus()
            End If
        End If
    End Sub

    Private Sub cmdGenerar_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs)
        cmdCierre.ForeColor = Color.Black
    End Sub

    Private Sub cmdCancelar_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs)
        cmdCierre.ForeColor = Color.LightSeaGreen
    End Sub

    Private Sub cmdSalir_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs)
        cmdSalir.ForeColor = Color.Black
    End Sub

    Private Sub cmdSalir_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs)
        cmdSalir.ForeColor = Color.LightSeaGreen
    End Sub

    Private Sub cmdGenerar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Dim fMensaje As New frmMensaje
        fMensaje.lblMensaje.Text = "Desea Cerrar el Inventario?"
        fMensaje.ShowDialog()

        ' Closing the dialog any way other than Yes cancels the operation. The dialog is disposed
        ' in every case.
        If fMensaje.DialogResult = DialogResult.Yes Then
            Cerrar()
        End If
        fMensaje.Dispose()

    End Sub

    Public Sub Cerrar()
        Dim Resultado As Long
        ' The result code picks the message. The values 0, 1 and 2 each have a message, and any
        ' other value shows nothing.
        Resultado = sentInventario.CierreInventarioGeneral(UsuCodigo, EmpCodigo, TextBox2.Tag, TextBox4.Text, CheckBox1.Checked)
        Select Case Resultado
            Case 0
                Mensaje("Inventario General cerrado correctamente")
            Case 1
                Mensaje("El inventario General no se ha cerrado, vuelva a intentarlo")
            Case 2
                Mensaje("No existen registros de Inventario General disponibles para el cierre")

        End Select


    End Sub

    Private Sub cmdSalir_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdSalir.Click

        Me.Close()

    End Sub

    Private Sub cmdCierre_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCierre.Click
        Dim fMensaje As New frmMensaje
        fMensaje.lblMensaje.Text = "Desea Cerrar el Inventario?"
        fMensaje.ShowDialog()

        ' Only a Yes answer runs CerrarConAjustes. Every other answer just disposes the dialog.
        If fMensaje.DialogResult = DialogResult.Yes Then
            CerrarConAjustes()
        End If
        fMensaje.Dispose()

    End Sub

    Public Sub CerrarConAjustes()
        Dim Resultado As Long
        Dim CodCompAjuste_Ent As Long
        Dim CodConAjuste_Ent As Long
        Dim CodConAjuste_Sal As Long
        Dim codmon As Long

        ' The comprobante type numbered "AJIT" and the concepts numbered "001" and "002" are
        ' turned into their internal codes for the current company. The concepts are passed in
        ' that order as the entry and exit adjustment concepts.
        CodCompAjuste_Ent = sentFuncion.Validar_Tabla("CODCOMPROBANTE", "TIPOCOMPROBANTE", "NUMTIPOCOMPRO", "AJIT", EmpCodigo, True)
        CodConAjuste_Ent = sentFuncion.Validar_Tabla("CODCONCEPTO", "CONCEPTO", "NUMCONCEPTO", "001", EmpCodigo, True)
        CodConAjuste_Sal = sentFuncion.Validar_Tabla("CODCONCEPTO", "CONCEPTO", "NUMCONCEPTO", "002", EmpCodigo, True)
        ' The currency is read from the MONEDA1 column of the company's CONFIGURACION row.
        codmon = sentFuncion.Validar_Tabla_Sin_Empresa("MONEDA1", "CONFIGURACION", "CODEMPRESA", EmpCodigo)
        ' The session branch SucCodigo and the selected branch in TextBox2.Tag are both passed.
        ' The date goes as the raw text of TextBox4, together with the client machine's IP and the
        ' checkbox state.
        Resultado = sentInventario.CierreInventarioGeneralConAjustes(SucCodigo, UsuCodigo, EmpCodigo, TextBox2.Tag, TextBox4.Text, IpMaquina, CodCompAjuste_Ent, CodConAjuste_Ent, CodConAjuste_Sal, CheckBox1.Checked, codmon)
        ' The codes and messages match those in Cerrar: 0 means closed, 1 means not closed and can
        ' be retried, and 2 means nothing was available to close. Any other code shows no message.
        Select Case Resultado
            Case 0
                Mensaje("Inventario General cerrado correctamente")
            Case 1
                Mensaje("El inventario General no se ha cerrado, vuelva a intentarlo")
            Case 2
                Mensaje("No existen registros de Inventario General disponibles para el cierre")

        End Select
    End Sub

    Private Sub TextBox4_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox4.TextChanged

    End Sub

    Private Sub TextBox2_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox2.TextChanged

    End Sub
End Class
End Namespace

' Drives a form that takes a generation date and a branch code and runs code generation for
' products through Producto.GeneracionCodigo, reporting the resulting record count in a popup. On
' load it styles the controls, clears the inputs, sets captions and then reads window state and
' gradient colours from OndaNet.xml next to the executable; on closing it writes those same
' settings back. The date box and the branch box validate themselves as they lose focus, and the
' process button checks the date again and asks for confirmation before calling Procesar. Text
' option makes every string comparison here, including XML keys and control type names,
' case-insensitive.
Option Compare Text
Imports System.ComponentModel
Imports System.IO
Imports System.Xml
Imports Funcion

Namespace stock
Partial Public Class GeneracionCodigo
    ''' <summary>
    ''' Shared by the whole form; Procesar calls its GeneracionCodigo method with the date text, the
    ''' branch key and EmpCodigo.
    ''' </summary>
    Dim Producto As New SentProducto.Producto
    ''' <summary>
    ''' Used only for the branch lookups in TextBox5_Validated.
    ''' </summary>
    Dim sentFuncion As New Funcion.Funcion
    Dim condiciones As String = ""
    ''' <summary>
    ''' Hold the colour names last captured by ColorChanged; _Closing writes these into the settings
    ''' file instead of reading the pickers again.
    ''' </summary>
    Dim Color1 As String
    Dim Color2 As String
    Private Sub ColorChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles _
        TopLeftColor.ColorChanged, BottomRightColor.ColorChanged

        ' refresh
        Me.Refresh()
        ' Name gives a known colour's name such as Blue, which Configuraciones can turn back into
        ' a colour with Color.FromName on the next load.
        Color1 = TopLeftColor.Color.Name.ToString
        Color2 = BottomRightColor.Color.Name.ToString
    End Sub

    'Establecemos el color de fondo de nuestro formulario
    Protected Overrides Sub OnPaintBackground(ByVal e As PaintEventArgs)
        'Usamos un Try y hacemos el Dispose del brush al final
        Dim objBrush As Brush = Nothing
        ' The empty Catch means a failure to build the brush, for example when the client area has
        ' zero size while minimized, just leaves the background unpainted instead of raising an
        ' error during painting.
        Try
            objBrush = New System.Drawing.Drawing2D.LinearGradientBrush(Me.ClientRectangle, _
                 TopLeftColor.Color, BottomRightColor.Color, _
                 System.Drawing.Drawing2D.LinearGradientMode.ForwardDiagonal)

            'Llenamos el formulario con el gradiente
            e.Graphics.FillRectangle(objBrush, Me.ClientRectangle)

        Catch ex As Exception
        Finally
            ' The brush wraps a GDI+ resource, so it is released here whether or not the fill
            ' succeeded.
            If Not objBrush Is Nothing Then objBrush.Dispose()
        End Try
    End Sub

    ''' <summary>
    ''' The gradient is stretched over the client rectangle, so a resize must repaint the whole form
    ''' or the old gradient would stay at the old size.
    ''' </summary>
    Private Sub RangoClientes_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Resize
        Me.Refresh()
    End Sub

    ''' <summary>
    ''' Only add elements under configuration/Usuario are read, matched by their key attribute; keys
    ''' that are absent leave the designer defaults in place. For GeneracionCodigo, exactly "1"
    ''' maximizes the window and any other value gives a normal window.
    ''' </summary>
    Public Sub Configuraciones()
        Dim oAssembly As Reflection.Assembly = Reflection.Assembly.GetExecutingAssembly()
        Dim oExePath As String = oAssembly.Location
        Dim prgPath As String = oExePath
        prgPath = Path.GetDirectoryName(oExePath)
        Dim fi As New System.IO.FileInfo(prgPath & "\OndaNet.xml")
        Dim document As New XmlDocument
        document.Load(fi.FullName)
        Dim node As XmlNode
        ' Item returns Nothing when configuration or Usuario is missing, so the file must contain
        ' both elements for the loop to run.
        For Each node In document.Item("configuration").Item("Usuario")
            If node.Name = "add" Then
                If node.Attributes.GetNamedItem("key").Value = "GeneracionCodigo" Then
                    If node.Attributes.GetNamedItem("value").Value = "1" Then
                        Me.WindowState = FormWindowState.Maximized
                    Else
                        Me.WindowState = FormWindowState.Normal
                    End If
                End If
                If node.Attributes.GetNamedItem("key").Value = "GeneracionCodigoColor1" Then
                    TopLeftColor.Color = System.Drawing.Color.FromName(node.Attributes.GetNamedItem("value").Value.ToString)
                End If
                If node.Attributes.GetNamedItem("key").Value = "GeneracionCodigoColor2" Then
                    BottomRightColor.Color = System.Drawing.Color.FromName(node.Attributes.GetNamedItem("value").Value.ToString)
                End If
            End If
        Next
    End Sub

    'Datos de configuracion del usuario.
    Private Sub _Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles MyBase.Closing
        ' Mirrors Configuraciones: only existing add entries with matching keys are updated, none
        ' are created, and the whole file is saved back in place.
        Dim oAssembly As Reflection.Assembly = Reflection.Assembly.GetExecutingAssembly()
        Dim oExePath As String = oAssembly.Location
        Dim prgPath As String = oExePath
        prgPath = Path.GetDirectoryName(oExePath)
        Dim fi As New System.IO.FileInfo(prgPath & "\OndaNet.xml")
        Dim document As New XmlDocument
        document.Load(fi.FullName)
        Dim node As XmlNode
        For Each node In document.Item("configuration").Item("Usuario")
            If node.Name = "add" Then
                If node.Attributes.GetNamedItem("key").Value = "GeneracionCodigo" Then
                    If Me.WindowState = FormWindowState.Maximized Then
                        node.Attributes.GetNamedItem("value").Value = "1"
                    Else
                        node.Attributes.GetNamedItem("value").Value = "0"
                    End If
                End If
                If node.Attributes.GetNamedItem("key").Value = "GeneracionCodigoColor1" Then
                    node.Attributes.GetNamedItem("value").Value = Color1
                End If
                If node.Attributes.GetNamedItem("key").Value = "GeneracionCodigoColor2" Then
                    node.Attributes.GetNamedItem("value").Value = Color2
                End If
            End If
        Next
        document.Save(fi.FullName)
    End Sub

    ''' <summary>
    ''' Only the direct children of elControl are visited, which is why _Load calls this once for
    ''' the form and once for GroupBox2. Controls are matched by their runtime type name, so a
    ''' subclass with a different name keeps its own font and colour.
    ''' </summary>
    Private Sub AsignarEventos(ByVal elControl As Control)
        Dim objFuncion As New Funcion.Funcion
        Dim fuente_1 As Single
        Dim fuente_2 As Single
        Dim fuente_3 As Single
        Dim fuente_4 As Single
        Dim Control As Control
        ' The TAMANO values are point sizes with a quarter point added, so a TAMANO1 of 8 gives
        ' 8.25 pt, the usual WinForms default size.
        fuente_1 = CDbl(TAMANO1) + 0.25
        fuente_2 = CDbl(TAMANO2) + 0.25
        fuente_3 = CDbl(TAMANO3) + 0.25
        fuente_4 = CDbl(TAMANO4) + 0.25

        For Each Control In elControl.Controls

            If (Control.GetType().Name = "TextBox") Or
                (Control.GetType().Name = "RadioButton") Or
                (Control.GetType().Name = "TxtConta") Or
                (Control.GetType().Name = "ComboBox") Then
                Control.Font = New System.Drawing.Font("Microsoft Sans Serif", fuente_1, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
                ' The CONCOLOR value is split into red, green and blue parts by Funcion, and each
                ' part must fit in a byte or CByte throws.
                Control.ForeColor = Color.FromArgb(CByte(objFuncion.ColorRed(CONCOLOR1)), CByte(objFuncion.ColorGreen(CONCOLOR1)), CByte(objFuncion.ColorBlue(CONCOLOR1)))
            End If

            If (Control.GetType().Name = "Label") Or
                (Control.GetType().Name = "GroupBox") Then
                Control.Font = New System.Drawing.Font("Microsoft Sans Serif", fuente_2, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
                Control.ForeColor = Color.FromArgb(CByte(objFuncion.ColorRed(CONCOLOR2)), CByte(objFuncion.ColorGreen(CONCOLOR2)), CByte(objFuncion.ColorBlue(CONCOLOR2)))
            End If
            If (Control.GetType().Name = "CheckBox") Then
                Control.Font = New System.Drawing.Font("Microsoft Sans Serif", fuente_1, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
                Control.ForeColor = Color.FromArgb(CByte(objFuncion.ColorRed(CONCOLOR4)), CByte(objFuncion.ColorGreen(CONCOLOR4)), CByte(objFuncion.ColorBlue(CONCOLOR4)))
            End If
            If (Control.GetType().Name = "Button") Then
                Control.Font = New System.Drawing.Font("Microsoft Sans Serif", fuente_3, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
                Control.ForeColor = Color.FromArgb(CByte(objFuncion.ColorRed(CONCOLOR3)), CByte(objFuncion.ColorGreen(CONCOLOR3)), CByte(objFuncion.ColorBlue(CONCOLOR3)))
            End If
            ' Every visited control gets the Esc handler, so pressing Esc in any of them closes
            ' the form.
            AddHandler Control.KeyPress, AddressOf Salir

        Next

    End Sub

    'Permite salir al precionar esq 
    Private Sub Salir(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        ' 27 is the ASCII code of the Esc key.
        If KeyAscii = 27 Then
            Me.Close()
        End If

    End Sub

    Public Sub Mensaje(ByVal mensaje_desplegar As String)
        ' The text "0" is a sentinel meaning no popup should be shown.
        If Not mensaje_desplegar = "0" Then
            WinPopup1.WinPopupTitulo = "OndaNet"
            WinPopup1.WinPopupMensaje = mensaje_desplegar
            WinPopup1.WinPopupAutoHide = True
            WinPopup1.WinPopupGosthSpeed = 25
            WinPopup1.WinPopupAutoShow = True
            WinPopup1.WinPopupGosth = True
        End If
    End Sub

    Public Sub Limpiar()
        TextBox6.Text = ""
        TextBox5.Text = ""
        Label31.Text = ""
        ' Focus returns to the date box because it is the first field the user fills.
        TextBox6.Focus()
    End Sub

    Public Sub texto()
        'Textos
        Label29.Text = "Fecha Generación"
        Label24.Text = "Sucursal"
        ' The ampersand makes the next letter the Alt access key for the button.
        cmdProceso.Text = "&Procesar"
        cmdLimpiar.Text = "&Limpiar"
        cmdSalir.Text = "&Salir"

        'Tooltiptext
        Tool.SetToolTip(cmdProceso, "Procesar esta tarea")
        Tool.SetToolTip(cmdLimpiar, "Limpia los parametros de selección")
        Tool.SetToolTip(cmdSalir, "Salir del formulario")
    End Sub

    Private Sub _Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Call AsignarEventos(Me)
        Call AsignarEventos(GroupBox2)
        Call Limpiar()
        Call texto()
        Call Configuraciones()
        TextBox6.Focus()
    End Sub

    ''' <summary>
    ''' Campo_clave_tablas is reset to 0 first, so a cancelled search leaves it at 0. The column and
    ''' table names go through module-level variables that BuscarCodigo reads, so they must be set
    ''' before ShowDialog.
    ''' </summary>
    Public Sub buscar_tabla(ByVal nombre_tabla As String, ByVal nombre_campo_descripcion As String, ByVal nombre_campo_codigo As String, ByVal nombre_campo_numcodigo As String, Optional ByVal orden As Long = 0)
        Dim buscar_codigo As New BuscarCodigo
        Dim objFuncion As New Funcion.Funcion
        Campo_clave_tablas = 0
        CodigoBus = nombre_campo_codigo
        NumCodigoBus = nombre_campo_numcodigo
        DescripcionBus = nombre_campo_descripcion
        NombretablaBus = nombre_tabla

        buscar_codigo.Text = nombre_tabla
        buscar_codigo.ShowDialog()
        If buscar_codigo.DialogResult = System.Windows.Forms.DialogResult.OK Then
            Dim miResultado As parametros = buscar_codigo.ResultadoBusqueda
            Campo_clave_tablas = miResultado.CodBuscar
        End If
        buscar_codigo.Dispose()
    End Sub

    Private Sub cmdLimpiar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Call Limpiar()
    End Sub

    Private Sub TextBox6_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox6.KeyPress
        ' Keys outside digits, slash, Enter, asterisk and backspace are zeroed and later
        ' swallowed.
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        Dim Acceptable As Object = "0123456789/" & vbCr & "*" & vbBack
        If InStr(CStr(Acceptable), Chr(KeyAscii)) = 0 Then KeyAscii = 0
        If KeyAscii = 13 Then
            TextBox5.Focus()
        End If

        ' The slash is added before the digit is inserted: with "12" typed, pressing 3 gives
        ' "12/3", and with "12/03" typed, pressing 2 gives "12/03/2", which builds a dd/mm/yyyy
        ' shape.
        If KeyAscii >= 48 And KeyAscii <= 57 And (TextBox6.Text.Trim.Length = 2 Or TextBox6.Text.Trim.Length = 5) Then
            TextBox6.AppendText("/")
        End If

        ' An asterisk is replaced by today's date in the short format of the current culture.
        If KeyAscii = 42 Then
            TextBox6.Text = Now.ToShortDateString
            Call Mensaje("Fecha de Hoy fijada como fecha de Generación")
            e.Handled = True
        End If

        If KeyAscii = 0 Then
            e.Handled = True
        End If

    End Sub

    Private Sub TextBox5_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox5.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If KeyAscii = 13 Then
            cmdProceso.Focus()
        End If
        If KeyAscii = 42 Then
            ' An asterisk opens the branch search; when it returns a key of 0, the search counts
            ' as cancelled and the box keeps its old values.
            Buscar_Tabla_Ultimo("SUCURSAL", "DESSUCURSAL", "CODSUCURSAL", "NUMSUCURSAL", "Sucursal", "", "", "", "", "", "", "", "", "", "", "", "", "")
            If Campo_clave_tablas = 0 Then GoTo Cancelar
            TextBox5.Tag = Campo_clave_tablas
            TextBox5.Text = Campo_numero_tablas
            Label31.Text = Campo_descripcion_tablas
Cancelar:
            ' Reached on both paths through the label, so the asterisk itself is never typed into
            ' the box.
            KeyAscii = 0
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TextBox6_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox6.Validated
        If TextBox6.Text.Trim.Length > 0 Then
            ' An empty box passes here; Validaciones rejects it only when processing starts.
            If Not IsDate(TextBox6.Text.Trim) Then
                Call Mensaje("Fecha no Válida")
                TextBox6.Text = ""
                TextBox6.Focus()
            End If
        End If
    End Sub

    Private Sub TextBox5_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox5.Validated
        If TextBox5.Text.Length <> 0 Then
            ' The key found for the typed branch number goes into Tag, and a key of 0 is treated
            ' as not found. Tag is what Procesar sends, not the visible number.
            TextBox5.Tag = sentFuncion.Validar_Tabla("CODSUCURSAL", "SUCURSAL", "NUMSUCURSAL", TextBox5.Text, EmpCodigo, True)
            If TextBox5.Tag = 0 Then
                Call Mensaje("Codigo de Sucursal no existe.")
                TextBox5.Text = ""
                TextBox5.Focus()
            Else
                Label31.Text = sentFuncion.Descripcion_Tabla("DESSUCURSAL", "SUCURSAL", "NUMSUCURSAL", TextBox5.Text, EmpCodigo, True)
            End If
        Else
            ' An empty box clears only the description; Tag keeps whatever key it had before.
            Label31.Text = ""
        End If

    End Sub

    Private Sub TextBox6_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox6.KeyDown
        Select Case e.KeyCode
            ' Up and Down both jump to the other box, because the form has only two input fields.
            Case Keys.Up
                TextBox5.Focus()
            Case Keys.Down
                TextBox5.Focus()
        End Select
    End Sub

    Private Sub TextBox5_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox5.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox6.Focus()
            Case Keys.Down
                TextBox6.Focus()
        End Select
    End Sub

    Private Sub cmdSalir_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdSalir.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' Only the date is checked; an empty branch is not rejected here.
    ''' </summary>
    Public Function Validaciones() As Boolean

        If TextBox6.Text.Trim.Length = 0 Then
            Call Mensaje("Ingrese Una Fecha")
            TextBox6.Focus()
            Return False
        End If

        If Not IsDate(TextBox6.Text.Trim) Then
            Call Mensaje("Ingrese Una Fecha Válida para la Generación")
            TextBox6.Text = ""
            TextBox6.Focus()
            Return False
        End If

        Return True
    End Function

    Private Sub cmdProceso_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdProceso.Click
        If Validaciones() = False Then Exit Sub
        Dim frm As New frmMensaje

        frm.lblMensaje.Text = "Desea Realizar la Generación..?"

        frm.ShowDialog()
        ' The generation runs only when the confirmation dialog returns Yes; any other result just
        ' disposes the dialog.
        If frm.DialogResult = Windows.Forms.DialogResult.Yes Then
            Procesar()
        End If
        frm.Dispose()
    End Sub

    Public Sub Procesar()
        Dim indicador As Long
        indicador = Producto.GeneracionCodigo(TextBox6.Text, TextBox5.Tag, EmpCodigo)
        ' Case 10 is tested before Is >= 2, so a return of 10 shows the retry message and never
        ' "10 registros". Values below 0 match no case and show nothing.
        Select Case indicador
            Case 0
                Call Mensaje("No se ha procesado ningún registro!!!")
            Case 1
                Call Mensaje("Se ha actualizado 1 registro exitosamente !!")
            Case 10
                Call Mensaje("La actualización no se ha procesado, vuelva a intentarlo")
            Case Is >= 2
                Call Mensaje("Se han actualizado " & indicador & " registros exitosamente !!")
        End Select
    End Sub

    ''' <summary>
    ''' This handler is bound through its Handles clause, so the clear button runs Limpiar through
    ''' it.
    ''' </summary>
    Private Sub cmdLimpiar_Click_1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdLimpiar.Click
        Call Limpiar()
    End Sub

    Private Sub TextBox5_TextChanged(sender As Object, e As EventArgs) Handles TextBox5.TextChanged

    End Sub
End Class
End Namespace

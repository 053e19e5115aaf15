' Builds a report of deposit errors from optional from/to ranges on preparers, controllers, sale
' numbers, clients, error date and sale date. Clicking Mostrar runs Validaciones, then
' ArmarCondicion, then infRangoProveedor. ArmarCondicion fills the shared condicion field and
' infRangoProveedor reads it, so the order matters. Each entry box filters keystrokes, opens a
' lookup on '*', moves focus on Enter and the arrow keys, and refreshes its description when left.
' The window's maximized state and its two gradient colors are read from ElriVo.xml, next to the
' assembly, on load and written back when the form closes.
Imports System.Reflection
Imports System.IO
Imports System.Xml
Imports Funcion
Imports BD
Imports WinPopup
Imports SentSucursal
Imports SentClientes

Namespace Stock
Partial Public Class RangoDeposito

    Inherits System.Windows.Forms.Form

    Dim SentSucursal As Sucursal = New Sucursal()
    Dim SentCliente As Clientes = New Clientes

    Dim dtZona As DataTable
    Dim DtZona2 As DataTable
    Dim newRow1 As DataRow
    Dim i As Integer

    Dim zona1 As String
    Dim zona2 As String
    Dim desZona1 As String
    Dim desZona2 As String
    Dim tipo As Integer
    Dim condicion As String
    Dim orden As String

    'Variables locales para color XML'
    Dim Color1 As String
    Dim Color2 As String


    ''' <summary>
    ''' Runs when either gradient color picker changes. It repaints with the new colors and keeps
    ''' their names in Color1 and Color2, which _Closing writes back to the XML file.
    ''' </summary>
    Private Sub ColorChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BottomRightColor.ColorChanged, TopLeftColor.ColorChanged

        ' Refresh forces OnPaintBackground to run again, so the gradient shows the new color at
        ' once.
        Me.Refresh()

        ' Color.Name gives a known color's name or a hex string for custom colors. Color.FromName
        ' in Configuraciones reads these names back on the next load.
        Color1 = TopLeftColor.Color.Name.ToString
        Color2 = BottomRightColor.Color.Name.ToString

    End Sub

    ''' <summary>
    ''' Paints the whole client area with a diagonal gradient instead of a flat background, running
    ''' from the top-left color to the bottom-right color.
    ''' </summary>
    Protected Overrides Sub OnPaintBackground(ByVal e As System.Windows.Forms.PaintEventArgs)

        Dim gradientBrush As Brush

        Try
            ' The brush is sized to the current ClientRectangle, so its geometry is only correct
            ' for the current form size. _Resize repaints for that reason.
            gradientBrush = New System.Drawing.Drawing2D.LinearGradientBrush(ClientRectangle, TopLeftColor.Color, BottomRightColor.Color, System.Drawing.Drawing2D.LinearGradientMode.ForwardDiagonal)
            e.Graphics.FillRectangle(gradientBrush, ClientRectangle)
        Catch
        Finally
            ' The brush holds a GDI+ resource, so it is released in Finally whether or not
            ' painting threw. The Catch block keeps a painting error from reaching the message
            ' loop.
            If Not gradientBrush Is Nothing Then gradientBrush.Dispose()
        End Try
    End Sub

    ''' <summary>
    ''' A resize changes ClientRectangle, and without a full refresh only the newly exposed strip
    ''' would be repainted, leaving a stretched or broken gradient.
    ''' </summary>
    Private Sub _Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Resize

        Me.Refresh()

    End Sub

    ''' <summary>
    ''' Reads the per-form settings saved by _Closing from the "add" nodes under
    ''' configuration/Usuario. The key equal to the form's Name sets the window state, and the keys
    ''' Name+"Color1" and Name+"Color2" set the gradient colors. A missing file, a missing section
    ''' or a node without key or value attributes throws here, and the caller does not catch it.
    ''' </summary>
    Private Sub Configuraciones()

        Dim asm As System.Reflection.Assembly = System.Reflection.Assembly.GetExecutingAssembly()
        Dim ubicacion_asm1 As String = asm.Location
        Dim ubicacion_asm As String = ubicacion_asm1

        ubicacion_asm = System.IO.Path.GetDirectoryName(ubicacion_asm1)
        ' The file is looked up in the folder of the running assembly, not in the current working
        ' directory.
        Dim m_Archivo As New FileInfo(ubicacion_asm + "\ElriVo.xml")

        Dim m_Documento As New XmlDocument

        m_Documento.Load(m_Archivo.FullName)

        ' Every child of Usuario is enumerated, but only elements named "add" are examined.
        ' Comments or other elements in the section are skipped.
        For Each m_Nodo As XmlNode In m_Documento.Item("configuration").Item("Usuario")

            If m_Nodo.Name = "add" Then

                '*** Carga Propiedad Maxmizado*****'
                If m_Nodo.Attributes.GetNamedItem("key").Value = Me.Name.ToString Then

                    ' Only the exact text "1" maximizes the window. Any other value, including an
                    ' empty one, leaves it in the normal state.
                    If m_Nodo.Attributes.GetNamedItem("value").Value = "1" Then

                        Me.WindowState = FormWindowState.Maximized

                    Else

                        Me.WindowState = FormWindowState.Normal

                    End If

                End If

                '*** Carga Propiedad Color1 *****'
                If m_Nodo.Attributes.GetNamedItem("key").Value = Me.Name.ToString + "Color1" Then

                    ' Color.FromName does not throw on an unknown name. It returns a color with
                    ' zero components, which may paint as transparent or black.
                    TopLeftColor.Color = Color.FromName(m_Nodo.Attributes.GetNamedItem("value").Value.ToString)

                End If

                '*** Carga Propiedad Color2 *****'
                If m_Nodo.Attributes.GetNamedItem("key").Value = Me.Name.ToString + "Color2" Then

                    ' Same handling as Color1, applied to the bottom-right end of the gradient.
                    BottomRightColor.Color = Color.FromName(m_Nodo.Attributes.GetNamedItem("value").Value.ToString)

                End If

            End If
        Next

    End Sub

    ''' <summary>
    ''' Writes the same three settings back into existing nodes only. A key that is not already in
    ''' the file is not added, so the file must be seeded with a node for each key beforehand.
    ''' </summary>
    Private Sub _Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles MyBase.Closing

        Dim asm As System.Reflection.Assembly = System.Reflection.Assembly.GetExecutingAssembly()
        Dim ubicacion_asm1 As String = asm.Location
        Dim ubicacion_asm As String = ubicacion_asm1

        ubicacion_asm = System.IO.Path.GetDirectoryName(ubicacion_asm1)
        Dim m_Archivo As New FileInfo(ubicacion_asm + "\ElriVo.xml")

        Dim m_Documento As New XmlDocument

        ' The document is reloaded from disk here rather than kept from Configuraciones, so edits
        ' made to the file while the form was open are preserved for keys other than this form's.
        m_Documento.Load(m_Archivo.FullName)

        For Each m_Nodo As XmlNode In m_Documento.Item("configuration").Item("Usuario")

            If m_Nodo.Name = "add" Then
                '**** Guarda Propiedad Maxmizado*****'

                If m_Nodo.Attributes.GetNamedItem("key").Value = Me.Name.ToString Then

                    If Me.WindowState = FormWindowState.Maximized Then

                        ' Stored as "1" or "0" because Configuraciones tests for the text "1".
                        m_Nodo.Attributes.GetNamedItem("value").Value = "1"

                    Else
                        m_Nodo.Attributes.GetNamedItem("value").Value = "0"

                    End If

                End If

                '*** Guarda Propiedad Color1 *****'
                If m_Nodo.Attributes.GetNamedItem("key").Value = Me.Name.ToString + "Color1" Then

                    ' Color1 and Color2 are only assigned in ColorChanged, so what gets saved
                    ' depends on whether that handler ran during this session.
                    m_Nodo.Attributes.GetNamedItem("value").Value = Color1

                End If

                '*** Guarda Propiedad Color2 *****'
                If m_Nodo.Attributes.GetNamedItem("key").Value = Me.Name.ToString + "Color2" Then

                    m_Nodo.Attributes.GetNamedItem("value").Value = Color2

                End If

            End If

        Next

        ' The whole document is written back, which rewrites the file even when none of this
        ' form's keys were found.
        m_Documento.Save(m_Archivo.FullName)

    End Sub

    ''' <summary>
    ''' Closes the form on Escape (code 27). It is attached in Texto rather than with Handles.
    ''' Whether it also sees keys typed inside child controls depends on the form's KeyPreview
    ''' setting.
    ''' </summary>
    Private Sub Salir(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If KeyAscii = 27 Then Me.Close()
    End Sub
    ''' <summary>
    ''' Resets every filter to empty, so ArmarCondicion would then add no condition at all and the
    ''' report would cover all records. It also selects the summary option and puts the cursor back
    ''' on the first box.
    ''' </summary>
    Private Sub Limpiar()

        TextBox1.Text = ""
        TextBox2.Text = ""
        TextBox3.Text = ""
        TextBox4.Text = ""
        TextBox5.Text = ""
        TextBox6.Text = ""
        TextBox7.Text = ""
        TextBox8.Text = ""
        Label001.Text = ""
        Label002.Text = ""
        Label003.Text = ""
        Label004.Text = ""
        Label007.Text = ""
        Label008.Text = ""
        ' ResetText clears the date controls, so their FechaCadena should read as empty, which
        ' ArmarCondicion and Validaciones treat as "no limit".
        Fecha1.ResetText()
        Fecha2.ResetText()
        Fecha3.ResetText()
        Fecha4.ResetText()
        rb_Resumen.Checked = True

        TextBox1.Focus()

    End Sub
    ''' <summary>
    ''' Sets captions, hotkeys and tooltips, and wires the Escape handler. Calling it more than once
    ''' would attach Salir again and fire it once per attachment.
    ''' </summary>
    Sub Texto()

        Label1.Text = "Desde Preparador"
        Label14.Text = "Hasta Preparador"
        Label5.Text = "Desde Fecha"
        Label23.Text = "Hasta Fecha"
        cmdMostrar.Text = "&Mostrar"
        cmdLimpiar.Text = "Li&mpiar"

        Tool1.SetToolTip(cmdMostrar, "Muestra el Informe en Formato de Impresion")
        Tool1.SetToolTip(cmdLimpiar, "Limpia la pantalla")

        AddHandler Me.KeyPress, AddressOf Salir

    End Sub

    ''' <summary>
    ''' Order on load: captions and the Escape handler first, then cleared inputs, then shared event
    ''' wiring, and finally the saved window state and colors, which override the designer values.
    ''' </summary>
    Private Sub _Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        Texto()
        Limpiar()
        Principal.AsignarEventos(Me)
        Configuraciones()

    End Sub

    ''' <summary>
    ''' Validation must pass before the condition is built. infRangoProveedor reads condicion, so
    ''' ArmarCondicion has to run first to replace the previous run's filter.
    ''' </summary>
    Private Sub cmdMostrar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdMostrar.Click
        If Validaciones() Then
            ArmarCondicion()
            infRangoProveedor()
        End If
    End Sub

    Private Sub cmdLimpiar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdLimpiar.Click
        Limpiar()
    End Sub

    ''' <summary>
    ''' Key handling for the "from preparer" box. The same pattern repeats in the other seven boxes,
    ''' differing only in the lookup table and the next control.
    ''' </summary>
    Private Sub TextBox1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox1.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))

        ' Any character not found in StringCadena is turned into 0 and swallowed below. So Enter
        ' and '*' only work here if StringCadena contains them.
        If InStr(StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else
            ' Enter moves on to the "to" box, and the character still reaches the TextBox.
            If KeyAscii = 13 Then
                TextBox2.Focus()
            End If
        End If

        ' '*' (code 42) opens a lookup over the PREPARADOR table. Afterwards the code reads the
        ' chosen record from the shared Campo_* variables.
        If KeyAscii = 42 Then
            Buscar_Tabla("PREPARADOR", "DESPREPARADOR", "CODPREPARADOR", "NUMPREPARADOR", "Buscar Preparador", "", "", "", "", "", "", "", "", "", "", "", "")
            ' A key of 0 is treated as "nothing chosen", and then the box keeps its previous
            ' content. Otherwise the key goes into Tag, the visible number into Text and the
            ' description into the label.
            If Campo_clave_tablas <> 0 Then
                TextBox1.Tag = Campo_clave_tablas
                TextBox1.Text = Campo_numero_tablas
                Label001.Text = Campo_descripcion_tablas
            End If
            ' The '*' itself is always discarded so it never lands in the box, whether or not a
            ' record was chosen.
            KeyAscii = 0
        End If

        ' Setting Handled stops the TextBox from inserting the character. This covers both
        ' filtered characters and the lookup key.
        If KeyAscii = 0 Then
            e.Handled = True
        End If

    End Sub

    Private Sub TextBox2_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox2.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))

        If InStr(StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else
            If KeyAscii = 13 Then
                TextBox3.Focus()
            End If
        End If

        If KeyAscii = 42 Then
            Buscar_Tabla("PREPARADOR", "DESPREPARADOR", "CODPREPARADOR", "NUMPREPARADOR", "Buscar Preparador", "", "", "", "", "", "", "", "", "", "", "", "")
            If Campo_clave_tablas <> 0 Then
                TextBox2.Tag = Campo_clave_tablas
                TextBox2.Text = Campo_numero_tablas
                Label002.Text = Campo_descripcion_tablas
            End If
            KeyAscii = 0
        End If

        If KeyAscii = 0 Then
            e.Handled = True
        End If

    End Sub
    ''' <summary>
    ''' The controller boxes use the CONTROLADOR table for lookup and NUMCONTROLADOR for both the
    ''' filter and validation.
    ''' </summary>
    Private Sub TextBox3_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox3.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))

        If InStr(StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else
            If KeyAscii = 13 Then
                TextBox4.Focus()
            End If
        End If

        If KeyAscii = 42 Then
            Buscar_Tabla("CONTROLADOR", "DESCONTROLADOR", "CODCONTROLADOR", "NUMCONTROLADOR", "Buscar Preparador", "", "", "", "", "", "", "", "", "", "", "", "")
            If Campo_clave_tablas <> 0 Then
                TextBox3.Tag = Campo_clave_tablas
                TextBox3.Text = Campo_numero_tablas
                Label003.Text = Campo_descripcion_tablas
            End If
            KeyAscii = 0
        End If

        If KeyAscii = 0 Then
            e.Handled = True
        End If

    End Sub

    Private Sub TextBox4_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox4.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))

        If InStr(StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else
            If KeyAscii = 13 Then
                TextBox5.Focus()
            End If
        End If

        If KeyAscii = 42 Then
            Buscar_Tabla("CONTROLADOR", "DESCONTROLADOR", "CODCONTROLADOR", "NUMCONTROLADOR", "Buscar Preparador", "", "", "", "", "", "", "", "", "", "", "", "")
            If Campo_clave_tablas <> 0 Then
                TextBox4.Tag = Campo_clave_tablas
                TextBox4.Text = Campo_numero_tablas
                Label004.Text = Campo_descripcion_tablas
            End If
            KeyAscii = 0
        End If

        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub
    ''' <summary>
    ''' The sale-number boxes look up VENTAS aliased as V, showing the sale date formatted with
    ''' style 103 as the description. No label is filled because the form has none for sales.
    ''' </summary>
    Private Sub TextBox5_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox5.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))

        If InStr(StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else
            If KeyAscii = 13 Then
                TextBox6.Focus()
            End If
        End If

        If KeyAscii = 42 Then
            ' The filter argument keeps only sales that have at least one DEPOSITOERROR row. Its
            ' trailing CODEMPRESA= comparison carries no value in this string.
            Buscar_Tabla("VENTAS V", "CONVERT(VARCHAR(10),FECHAVENTA,103)", "CODVENTA", "NUMVENTA", "Buscar Venta", "(SELECT COUNT(*) FROM DEPOSITOERROR WHERE CODVENTA = V.CODVENTA)>0 AND CODEMPRESA=", "", "", "", "", "", "", "", "", "", "", "")
            If Campo_clave_tablas <> 0 Then
                TextBox5.Tag = Campo_clave_tablas
                TextBox5.Text = Campo_numero_tablas

            End If
            KeyAscii = 0
        End If

        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub
    Private Sub TextBox6_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox6.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))

        If InStr(StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else
            If KeyAscii = 13 Then
                TextBox7.Focus()
            End If
        End If

        If KeyAscii = 42 Then
            Buscar_Tabla("VENTAS V", "CONVERT(VARCHAR(10),FECHAVENTA,103)", "CODVENTA", "NUMVENTA", "Buscar Venta", "(SELECT COUNT(*) FROM DEPOSITOERROR WHERE CODVENTA = V.CODVENTA)>0  AND CODEMPRESA=", "", "", "", "", "", "", "", "", "", "", "")
            If Campo_clave_tablas <> 0 Then
                TextBox6.Tag = Campo_clave_tablas
                TextBox6.Text = Campo_numero_tablas
            End If
            KeyAscii = 0
        End If

        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' The client boxes show the description as trimmed surname plus name. The extra argument pairs
    ''' passed to the lookup name other searchable columns with their captions.
    ''' </summary>
    Private Sub TextBox7_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox7.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))

        If InStr(StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else
            If KeyAscii = 13 Then
                TextBox8.Focus()
            End If
        End If

        If KeyAscii = 42 Then
            Buscar_Tabla("CLIENTES", "RTRIM(APELLIDO)+ ' ' +RTRIM(NOMBRE)", "CODCLIENTE", "NUMCLIENTE", "Buscar Cliente", "", "", "", "NOMBRE", "Nombre", "NUMCEDULA", "DNI", "RUC", "RUC", "", "", "")
            If Campo_clave_tablas <> 0 Then
                TextBox7.Tag = Campo_clave_tablas
                TextBox7.Text = Campo_numero_tablas
                Label007.Text = Campo_descripcion_tablas
            End If
            KeyAscii = 0
        End If

        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub
    Private Sub TextBox8_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox8.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))

        If InStr(StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else
            If KeyAscii = 13 Then
                Fecha1.Focus()
            End If
        End If

        If KeyAscii = 42 Then
            Buscar_Tabla("CLIENTES", "RTRIM(APELLIDO)+ ' ' +RTRIM(NOMBRE)", "CODCLIENTE", "NUMCLIENTE", "Buscar Cliente", "", "", "", "NOMBRE", "Nombre", "NUMCEDULA", "DNI", "RUC", "RUC", "", "", "")
            If Campo_clave_tablas <> 0 Then
                TextBox8.Tag = Campo_clave_tablas
                TextBox8.Text = Campo_numero_tablas
                Label008.Text = Campo_descripcion_tablas
            End If
            KeyAscii = 0
        End If

        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub
    ''' <summary>
    ''' The date boxes have no character filter. Enter moves forward, and '*' shows the control's
    ''' own Mensaje text instead of opening a lookup.
    ''' </summary>
    Private Sub Fecha1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Fecha1.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))

        If KeyAscii = 13 Then
            Fecha2.Focus()
        End If

        If KeyAscii = 42 Then
            Mensaje(Fecha1.Mensaje, Nothing)
        End If
    End Sub
    Private Sub Fecha2_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Fecha2.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))

        If KeyAscii = 13 Then
            Fecha3.Focus()
        End If

        If KeyAscii = 42 Then
            Mensaje(Fecha2.Mensaje, Nothing)
        End If
    End Sub

    ''' <summary>
    ''' Up and Down arrows walk the same chain as Enter: TextBox1 to TextBox8, then Fecha1 to
    ''' Fecha4. Up on TextBox1 wraps to Fecha4, and Down on Fecha4 wraps back to TextBox1.
    ''' </summary>
    Private Sub TextBox1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox1.KeyDown
        Select Case e.KeyCode

            Case Keys.Up
                Fecha4.Focus()
                ' Handled keeps the arrow from also moving the caret inside the box it is leaving.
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
                TextBox3.Focus()
                e.Handled = True

        End Select
    End Sub

    Private Sub Fecha1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Fecha1.KeyDown
        Select Case e.KeyCode

            Case Keys.Up
                TextBox8.Focus()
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
                Fecha3.Focus()
                e.Handled = True

        End Select
    End Sub
    ''' <summary>
    ''' When a box loses focus, descripcion_rango looks up the typed number in the given column and
    ''' table for the current company (EmpCodigo). It fills the label, and whatever it returns is
    ''' shown through Mensaje.
    ''' </summary>
    Private Sub TextBox1_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox1.Validated
        Mensaje(funcion.descripcion_rango(TextBox1, Label001, "NUMPREPARADOR", "PREPARADOR", "DESPREPARADOR", EmpCodigo))
    End Sub
    Private Sub TextBox2_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox2.Validated
        Mensaje(funcion.descripcion_rango(TextBox2, Label002, "NUMPREPARADOR", "PREPARADOR", "DESPREPARADOR", EmpCodigo))
    End Sub
    Private Sub TextBox3_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox3.Validated
        Mensaje(funcion.descripcion_rango(TextBox3, Label003, "NUMCONTROLADOR", "CONTROLADOR", "DESCONTROLADOR", EmpCodigo))
    End Sub
    Private Sub TextBox4_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox4.Validated
        Mensaje(funcion.descripcion_rango(TextBox4, Label004, "NUMCONTROLADOR", "CONTROLADOR", "DESCONTROLADOR", EmpCodigo))
    End Sub
    Private Sub TextBox5_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox5.Validated
        ' A throwaway Label receives the description because sales have no label on the form. It
        ' is never added to the form, so nothing is displayed from it.
        Dim label10 As New System.Windows.Forms.Label
        Mensaje(funcion.descripcion_rango(TextBox5, label10, " " & vbCrLf & "  NUMVENTA", "VENTAS V", "NUMVENTA", EmpCodigo))
    End Sub
    Private Sub TextBox6_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox6.Validated
        Dim label100 As New System.Windows.Forms.Label
        Mensaje(funcion.descripcion_rango(TextBox6, label100, vbCrLf & "  NUMVENTA", "VENTAS V", "NUMVENTA", EmpCodigo))
    End Sub
    Private Sub TextBox7_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox7.Validated
        Mensaje(funcion.descripcion_rango(TextBox7, Label007, "NUMCLIENTE", "CLIENTES", "RTRIM(APELLIDO) + ' ' +RTRIM(NOMBRE)", EmpCodigo))
    End Sub
    Private Sub TextBox8_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox8.Validated
        Mensaje(funcion.descripcion_rango(TextBox8, Label008, "NUMCLIENTE", "CLIENTES", "RTRIM(APELLIDO) + ' ' +RTRIM(NOMBRE)", EmpCodigo))
    End Sub

    Private Sub Fecha1_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Fecha1.Validated
        Mensaje(Fecha1.Mensaje, Nothing)
    End Sub
    Private Sub Fecha2_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Fecha2.Validated
        Mensaje(Fecha2.Mensaje, Nothing)
    End Sub

    ''' <summary>
    ''' Checks each from/to pair only when both ends are filled. A single filled end is a one-sided
    ''' limit that ArmarCondicion handles. The first failing pair shows a message, moves focus and
    ''' returns False, so the later pairs are not checked.
    ''' </summary>
    Public Function Validaciones() As Boolean

        If TextBox1.Text.Length <> 0 And TextBox2.Text.Length <> 0 Then
            ' The code comparisons use string operators on the Text values, following the
            ' project's Option Compare setting, not numeric values.
            If TextBox2.Text < TextBox1.Text Then
                Mensaje("El Hasta no puede ser menor al desde. Favor Verifique....", Nothing)
                TextBox2.Focus()
                Return False
            End If
        End If

        If TextBox3.Text.Length <> 0 And TextBox4.Text.Length <> 0 Then
            If TextBox4.Text < TextBox3.Text Then
                Mensaje("El Hasta no puede ser menor al desde. Favor Verifique....", Nothing)
                TextBox3.Focus()
                Return False
            End If
        End If

        If TextBox5.Text.Length <> 0 And TextBox6.Text.Length <> 0 Then
            If TextBox6.Text < TextBox5.Text Then
                Mensaje("El Hasta no puede ser menor al desde. Favor Verifique....", Nothing)
                TextBox6.Focus()
                Return False
            End If
        End If

        If TextBox7.Text.Length <> 0 And TextBox8.Text.Length <> 0 Then
            If TextBox8.Text < TextBox7.Text Then
                Mensaje("El Hasta no puede ser menor al desde. Favor Verifique....", Nothing)
                TextBox8.Focus()
                Return False
            End If
        End If

        ' Dates are compared as DateTime through FechaDate, but emptiness is tested on
        ' FechaCadena. So a date is only checked when its text form is non-empty.
        If Fecha1.FechaCadena <> "" And Fecha2.FechaCadena <> "" Then
            If Fecha2.FechaDate < Fecha1.FechaDate Then
                Mensaje("La fecha debe ser mayor", Nothing)
                Fecha2.Focus()
                Return False
            End If
        End If

        If Fecha3.FechaCadena <> "" And Fecha4.FechaCadena <> "" Then
            If Fecha4.FechaDate < Fecha3.FechaDate Then
                Mensaje("La fecha debe ser mayor", Nothing)
                Fecha4.Focus()
                Return False
            End If
        End If

        ' Reached only when no pair was reversed, including when every field is empty.
        Return True

    End Function

    ''' <summary>
    ''' Doubles single quotes so the value stays inside the SQL string literal it is concatenated
    ''' into. For example, 12'3 becomes 12''3.
    ''' </summary>
    Private Function Escapar(ByVal texto As String) As String
        Return Replace(texto, "'", "''")
    End Function

    ''' <summary>
    ''' Builds condicion from scratch on each call. Each present filter adds a fragment starting
    ''' with AND, so the result is meant to follow a WHERE clause that already has a condition.
    ''' Empty input yields an empty string. The aliases PR, CN, V, C and DE must match the query
    ''' that receives this text.
    ''' </summary>
    Private Sub ArmarCondicion()

        ' Resetting here keeps filters from an earlier click from piling up.
        condicion = ""

        '******Rango Entre Preparador.******'
        If TextBox1.Text.Length <> 0 And TextBox2.Text.Length <> 0 Then
            ' Each field produces one of three cases: both ends filled gives an inclusive
            ' BETWEEN-style pair, only the start gives >=, and only the end gives <=. For example,
            ' TextBox1 = 5 and TextBox2 = 9 give NUMPREPARADOR >= '5' AND <= '9'. The codes are
            ' compared as quoted strings.
            condicion = condicion + "AND PR.NUMPREPARADOR >= '" + Escapar(TextBox1.Text) + "' AND PR.NUMPREPARADOR <= '" + Escapar(TextBox2.Text) + "' "
        End If

        '*****Desde Preparador*****''
        If TextBox1.Text.Length <> 0 And TextBox2.Text.Length = 0 Then
            ' With TextBox1 = 5 and TextBox2 empty, this appends AND PR.NUMPREPARADOR >= '5'.
            condicion = condicion + "AND PR.NUMPREPARADOR >= '" + Escapar(TextBox1.Text) + "'"
        End If

        '**** Hasta Preparador***'
        If TextBox1.Text.Length = 0 And TextBox2.Text.Length <> 0 Then
            condicion = condicion + "AND PR.NUMPREPARADOR <= '" + Escapar(TextBox2.Text) + "' "
        End If

        '******Rango Entre Controlador.******'
        If TextBox3.Text.Length <> 0 And TextBox4.Text.Length <> 0 Then
            condicion = condicion + "AND CN.NUMCONTROLADOR >= '" + Escapar(TextBox3.Text) + "' AND CN.NUMCONTROLADOR <= '" + Escapar(TextBox4.Text) + "' "
        End If

        '*****Desde Controlador*****''
        If TextBox3.Text.Length <> 0 And TextBox4.Text.Length = 0 Then
            condicion = condicion + "AND CN.NUMCONTROLADOR >= '" + Escapar(TextBox3.Text) + "'"
        End If

        '**** Hasta Controlador***'
        If TextBox3.Text.Length = 0 And TextBox4.Text.Length <> 0 Then
            condicion = condicion + "AND CN.NUMCONTROLADOR <= '" + Escapar(TextBox4.Text) + "' "
        End If

        '******Rango Entre Ventas.******'
        If TextBox5.Text.Length <> 0 And TextBox6.Text.Length <> 0 Then
            condicion = condicion + "AND V.NUMVENTA >= '" + Escapar(TextBox5.Text) + "' AND V.NUMVENTA <= '" + Escapar(TextBox6.Text) + "' "
        End If

        '*****Desde Venta*****''
        If TextBox5.Text.Length <> 0 And TextBox6.Text.Length = 0 Then
            condicion = condicion + "AND V.NUMVENTA >= '" + Escapar(TextBox5.Text) + "'"
        End If

        '**** Hasta Venta***'
        If TextBox5.Text.Length = 0 And TextBox6.Text.Length <> 0 Then
            condicion = condicion + "AND V.NUMVENTA <= '" + Escapar(TextBox6.Text) + "' "
        End If

        '******Rango Entre Clientes.******'
        If TextBox7.Text.Length <> 0 And TextBox8.Text.Length <> 0 Then
            condicion = condicion + "AND C.NUMCLIENTE >= '" + Escapar(TextBox7.Text) + "' AND C.NUMCLIENTE <= '" + Escapar(TextBox8.Text) + "' "
        End If

        '*****Desde Cliente*****''
        If TextBox7.Text.Length <> 0 And TextBox8.Text.Length = 0 Then
            condicion = condicion + "AND C.NUMCLIENTE >= '" + Escapar(TextBox7.Text) + "'"
        End If

        '**** Hasta Cliente***'
        If TextBox7.Text.Length = 0 And TextBox8.Text.Length <> 0 Then
            condicion = condicion + "AND C.NUMCLIENTE <= '" + Escapar(TextBox8.Text) + "' "
        End If

        '*****Fecha de Error******''
        If Fecha1.FechaCadena <> "" And Fecha2.FechaCadena <> "" Then
            ' The times widen a date range to whole days. Fecha1 gets 00:00:00 and Fecha2 gets
            ' 23:59:59, so errors logged at any time on the last day are included. The date text
            ' goes into CAST unescaped, so its format must be one the server parses as DATETIME.
            condicion = condicion + "AND DE.FECHAERROR >= CAST('" + Fecha1.FechaCadena + " 00:00:00 ' AS DATETIME) AND DE.FECHAERROR <= CAST('" + Fecha2.FechaCadena + " 23:59:59 ' AS DATETIME) "
        End If
        If Fecha1.FechaCadena <> "" And Fecha2.FechaCadena = "" Then
            condicion = condicion + "AND DE.FECHAERROR >= CAST('" + Fecha1.FechaCadena + " 00:00:00 ' AS DATETIME) "
        End If
        If Fecha1.FechaCadena = "" And Fecha2.FechaCadena <> "" Then
            condicion = condicion + "AND DE.FECHAERROR <= CAST('" + Fecha2.FechaCadena + " 23:59:59 ' AS DATETIME) "
        End If

        '*****Fecha de Venta******'
        If Fecha3.FechaCadena <> "" And Fecha4.FechaCadena <> "" Then
            ' The same whole-day widening applies to the sale date, using Fecha3 and Fecha4
            ' against V.FECHAVENTA.
            condicion = condicion + "AND V.FECHAVENTA >= CAST('" + Fecha3.FechaCadena + " 00:00:00 ' AS DATETIME) AND V.FECHAVENTA <= CAST('" + Fecha4.FechaCadena + " 23:59:59 ' AS DATETIME) "
        End If
        If Fecha3.FechaCadena <> "" And Fecha4.FechaCadena = "" Then
            condicion = condicion + "AND V.FECHAVENTA >= CAST('" + Fecha3.FechaCadena + " 00:00:00 ' AS DATETIME) "
        End If
        If Fecha3.FechaCadena = "" And Fecha4.FechaCadena <> "" Then
            condicion = condicion + "AND V.FECHAVENTA <= CAST('" + Fecha4.FechaCadena + " 23:59:59 ' AS DATETIME) "
        End If

    End Sub

    ''' <summary>
    ''' Opens a new maximized viewer window on each call. Earlier viewers stay open, so repeated
    ''' clicks give one window per report.
    ''' </summary>
    Private Sub infRangoProveedor()

        orden = ""

        ' Ver and reporte are not declared in this class, so each call replaces whatever these
        ' shared variables held before.
        Ver = New VerInformes
        reporte = New Reportes.infRangoDepositoErrores
        ' The data comes from informe.infRangoDepositoErrores, given the condition built by
        ' ArmarCondicion, the range labels and texts, the dates, the company code, and whether the
        ' summary option is checked.
        reporte.SetDataSource(informe.infRangoDepositoErrores(condicion, Label001.Text.Trim, Label002.Text.Trim, Label003.Text.Trim, Label004.Text.Trim, Label007.Text.Trim, Label008.Text.Trim, TextBox5.Text.Trim, TextBox6.Text.Trim, Fecha1.FechaCadena, Fecha2.FechaCadena, Fecha3.FechaCadena, Fecha4.FechaCadena, EmpCodigo, rb_Resumen.Checked))
        ' Hides the group tree panel so the report takes the full viewer width.
        Ver.MyCrystalReportViewer1.DisplayGroupTree = False
        Ver.MyCrystalReportViewer1.ReportSource = reporte
        Ver.WindowState = FormWindowState.Maximized
        Ver.Show()
    End Sub

    Private Sub TextBox1_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox1.TextChanged

    End Sub
    Private Sub TextBox3_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox3.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox2.Focus()
                e.Handled = True

            Case Keys.Down
                TextBox4.Focus()
                e.Handled = True
        End Select
    End Sub

    Private Sub TextBox4_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox4.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox3.Focus()
                e.Handled = True

            Case Keys.Down
                TextBox5.Focus()
                e.Handled = True
        End Select
    End Sub

    Private Sub TextBox5_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox5.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox4.Focus()
                e.Handled = True

            Case Keys.Down
                TextBox6.Focus()
                e.Handled = True
        End Select
    End Sub

    Private Sub TextBox6_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox6.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox5.Focus()
                e.Handled = True

            Case Keys.Down
                TextBox7.Focus()
                e.Handled = True
        End Select
    End Sub
    Private Sub TextBox7_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox7.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox6.Focus()
                e.Handled = True

            Case Keys.Down
                TextBox8.Focus()
                e.Handled = True
        End Select
    End Sub

    Private Sub TextBox8_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox8.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox7.Focus()
                e.Handled = True

            Case Keys.Down
                Fecha1.Focus()
                e.Handled = True
        End Select
    End Sub

    Private Sub TextBox2_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox2.TextChanged

    End Sub

    Private Sub Fecha1_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Fecha1.TextChanged

    End Sub

    Private Sub Label5_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Label5.Click

    End Sub

    Private Sub Fecha2_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Fecha2.TextChanged

    End Sub

    Private Sub Fecha3_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Fecha3.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))

        If KeyAscii = 13 Then
            Fecha4.Focus()
        End If

        If KeyAscii = 42 Then
            Mensaje(Fecha3.Mensaje, Nothing)
        End If
    End Sub

    Private Sub Fecha4_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Fecha4.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))

        If KeyAscii = 13 Then
            Fecha4.Focus()
        End If

        If KeyAscii = 42 Then
            Mensaje(Fecha4.Mensaje, Nothing)
        End If
    End Sub
    ''' <summary>
    ''' Up and Down from the last date box close the navigation loop. Up returns to Fecha3, and Down
    ''' wraps to the first preparer box.
    ''' </summary>
    Private Sub Fecha4_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Fecha4.KeyDown
        Select Case e.KeyCode

            Case Keys.Up
                Fecha3.Focus()
                e.Handled = True

            Case Keys.Down
                TextBox1.Focus()
                e.Handled = True


        End Select
    End Sub
    Private Sub Fecha3_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Fecha3.KeyDown
        Select Case e.KeyCode

            Case Keys.Up
                Fecha2.Focus()
                e.Handled = True

            Case Keys.Down
                Fecha4.Focus()
                e.Handled = True

        End Select
    End Sub

End Class
End Namespace

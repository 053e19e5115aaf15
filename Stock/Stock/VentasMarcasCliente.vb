' Collects from/to ranges for branch, client, seller, date, brand and supplier plus two
' radio-button groups, and exports the matching sales rows to an Excel workbook. On load it wires
' events, resets the criteria, sets captions and restores window state and gradient colours from
' ElriVo.xml; on close it writes them back. Each range box filters keystrokes through
' StringCadena, opens a lookup on '*', moves on with Enter or the arrow keys, and shows a
' description when validated. Pressing Mostrar runs Validaciones, then ArmarCondicion rebuilds the
' shared condiciones field, then VentasMarcaCliente asks for a file, fetches a DataSet and hands
' it to CreaObjetoExcel. That order matters because the export reads condiciones as it was last
' built.
Imports System.Drawing.Drawing2D
Imports System.IO
Imports System.Xml

Namespace Stock
Partial Public Class VentasMarcasCliente
    ''' <summary>
    ''' SQL fragment rebuilt from scratch by ArmarCondicion on every Mostrar click and read only by
    ''' VentasMarcaCliente; an empty string means no extra filter.
    ''' </summary>
    Dim condiciones As String = ""
    ''' <summary>
    ''' Passed to the report call; nothing in this form assigns it, so it keeps the Integer default
    ''' of 0.
    ''' </summary>
    Dim canDecimales As Integer
    ''' <summary>
    ''' Colour names captured by ColorChanged and written to ElriVo.xml by _Closing; they stay
    ''' Nothing until that handler has run at least once.
    ''' </summary>
    Dim Color1 As String
    Dim Color2 As String

    ''' <summary>
    ''' Repaints so the gradient picks up the new colour, then records both colours by name; for a
    ''' colour with no known name, Color.Name gives its hex ARGB text.
    ''' </summary>
    Private Sub ColorChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TopLeftColor.ColorChanged, BottomRightColor.ColorChanged
        Me.Refresh()
        Color1 = TopLeftColor.Color.Name.ToString
        Color2 = BottomRightColor.Color.Name.ToString
    End Sub
    ''' <summary>
    ''' Paints the whole client area as a diagonal gradient running from TopLeftColor at the
    ''' top-left to BottomRightColor at the bottom-right.
    ''' </summary>
    Protected Overrides Sub OnPaintBackground(ByVal e As System.Windows.Forms.PaintEventArgs)
        Dim l As Drawing.Brush
        ' LinearGradientBrush throws ArgumentException for a rectangle with zero width or height,
        ' as when the form is minimised; the empty Catch lets that paint pass silently.
        Try

            l = New LinearGradientBrush(Me.ClientRectangle, Me.TopLeftColor.Color, Me.BottomRightColor.Color, LinearGradientMode.ForwardDiagonal)
            e.Graphics.FillRectangle(l, Me.ClientRectangle)
        Catch
        Finally
            ' Runs whether or not painting succeeded; l is still Nothing if the brush constructor
            ' threw, hence the check.
            If Not (l Is Nothing) Then l.Dispose()
        End Try

    End Sub

    ''' <summary>
    ''' Refresh repaints the full client area, so the gradient is recomputed for the new size
    ''' instead of leaving the old gradient in place.
    ''' </summary>
    Private Sub _Resize(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Resize
        Me.Refresh()
    End Sub
    ''' <summary>
    ''' Reads ElriVo.xml from the folder of the running assembly and applies the saved window state
    ''' and gradient colours for this form. Entries are &lt;add key value&gt; children of
    ''' configuration/Usuario. XmlDocument.Load throws if the file is absent, and the loop needs the
    ''' Usuario element to exist.
    ''' </summary>
    Private Sub Configuraciones()
        ' The settings file is looked up beside the running assembly, so it must ship in the same
        ' folder as the executable.
        Dim dir As Reflection.Assembly = Reflection.Assembly.GetExecutingAssembly
        Dim ruta As String = dir.Location
        Dim directorio As String = ruta
        directorio = Path.GetDirectoryName(ruta)

        ' Cargamos el archivo de configuracion
        Dim objArchivo As New FileInfo(directorio + "\ElriVo.xml")

        ' Creamos un objeto xml
        Dim xmlConfig As New XmlDocument

        ' Cargamos el archivo de configuracion en el objeto xml
        xmlConfig.Load(objArchivo.FullName)

        ' Creamos un objeto que nos permita recorrer los elementos del archivo xml
        Dim hijo As Xml.XmlNode

        ' Recorremos los elementos del archivo xml
        For Each hijo In xmlConfig("configuration")("Usuario")
            ' Every add element under Usuario needs both key and value attributes: GetNamedItem
            ' returns Nothing for a missing one and the .Value access then throws.
            If hijo.Name = "add" Then
                If hijo.Attributes.GetNamedItem("key").Value = Me.Name.ToString Then
                    ' Only the exact text "1" maximises the form; "0" or any other value gives a
                    ' normal window.
                    If hijo.Attributes.GetNamedItem("value").Value = "1" Then
                        Me.WindowState = FormWindowState.Maximized
                    Else
                        Me.WindowState = FormWindowState.Normal
                    End If
                End If

                'colores del formulario 
                '-----------------------------
                If hijo.Attributes.GetNamedItem("key").Value = Me.Name.ToString + "Color1" Then
                    ' Colours are stored by name. AColor rebuilds known names and
                    ' other names as hex ARGB.
                    TopLeftColor.Color = Global.Funcion.Funcion.AColor(hijo.Attributes.GetNamedItem("value").Value.ToString())
                End If
                If hijo.Attributes.GetNamedItem("key").Value = Me.Name.ToString + "Color2" Then
                    BottomRightColor.Color = Global.Funcion.Funcion.AColor(hijo.Attributes.GetNamedItem("value").Value.ToString())
                End If
                '-----------------------------
            End If
        Next
    End Sub
    ''' <summary>
    ''' Writes the current window state and colours back into ElriVo.xml on close. It only updates
    ''' &lt;add&gt; entries that already exist for this form; it never creates missing ones. The
    ''' whole document is saved again.
    ''' </summary>
    Private Sub _Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles MyBase.Closing
        ' Same file lookup as Configuraciones; the file must still exist and be writable when the
        ' form closes, or the close handler throws.
        Dim dir As Reflection.Assembly = Reflection.Assembly.GetExecutingAssembly
        Dim ruta As String = dir.Location
        Dim directorio As String = ruta
        directorio = Path.GetDirectoryName(ruta)

        ' cargamos el archivo de configuracion
        Dim objArchivo As New FileInfo(directorio + "\ElriVo.xml")

        ' creamos un objeto xml
        Dim xmlConfig As New XmlDocument


        ' Cargamos el archivo de configuracion en el objeto xml
        xmlConfig.Load(objArchivo.FullName)

        ' Creamos un objeto que nos permita recorrer los elementos del archivo xml
        Dim hijo As Xml.XmlNode

        ' recorremos los elementos del archivo xml
        For Each hijo In xmlConfig("configuration")("Usuario")
            If hijo.Name = "add" Then
                If hijo.Attributes.GetNamedItem("key").Value = Me.Name.ToString Then
                    ' Minimized and Normal both save "0", so a form closed while minimised reopens
                    ' as a normal window.
                    If Me.WindowState = FormWindowState.Maximized Then
                        hijo.Attributes.GetNamedItem("value").Value = "1"
                    Else
                        hijo.Attributes.GetNamedItem("value").Value = "0"
                    End If
                End If
                ' Color1 and Color2 hold the names from the last ColorChanged event, the same text
                ' form that Configuraciones passes to AColor on the next load.
                If hijo.Attributes.GetNamedItem("key").Value = Me.Name.ToString + "Color1" Then
                    hijo.Attributes.GetNamedItem("value").Value = Color1
                End If

                If hijo.Attributes.GetNamedItem("key").Value = Me.Name.ToString + "Color2" Then
                    hijo.Attributes.GetNamedItem("value").Value = Color2
                End If
            End If
        Next

        ' grabamos el archivo de configuracion nuevamente
        xmlConfig.Save(objArchivo.FullName)
    End Sub

    ''' <summary>
    ''' Attached to the form's KeyPress by Texto; Escape has character code 27, the same value as
    ''' Keys.Escape, so that key closes the form and every other key is ignored.
    ''' </summary>
    Private Sub Salir(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If KeyAscii = Keys.Escape Then Me.Close()
    End Sub
    ''' <summary>
    ''' Resets every criterion: clears both ends of each range and their description labels, sets
    ''' both dates to today and zeroes MdBuscador.Campo_clave_tablas. With FlatRadioButton3 and
    ''' FlatRadioButton6 selected, ArmarCondicion adds no TIPOPRECIO or MODALIDADPAGO filter and
    ''' VentasMarcaCliente sends t1 = 3 and t2 = 3.
    ''' </summary>
    Sub Limpiar()

        Me.tb_d_sucursal.Text = ""
        Me.tb_h_sucursal.Text = ""

        Me.tb_d_cliente.Text = ""
        Me.tb_h_cliente.Text = ""

        Me.tb_d_vendedor.Text = ""
        Me.tb_h_vendedor.Text = ""

        Fecha1.Text = ""
        Fecha2.Text = ""

        Me.tb_d_marca.Text = ""
        Me.tb_h_marca.Text = ""

        Me.tb_d_proveedor.Text = ""
        Me.tb_h_proveedor.Text = ""

        Me.lbl_d_sucursal.Text = ""
        Me.lbl_h_sucursal.Text = ""
        Me.lbl_h_cliente.Text = ""
        Me.lbl_d_cliente.Text = ""
        Me.lbl_d_vendedor.Text = ""
        Me.lbl_h_vendedor.Text = ""
        Me.lbl_d_marca.Text = ""
        Me.lbl_h_marca.Text = ""
        Me.lbl_d_proveedor.Text = ""
        Me.lbl_h_proveedor.Text = ""

        ' The date controls are cleared and reset before today's date is written, in the current
        ' culture's short date format.
        Fecha1.ResetText()
        Fecha2.ResetText()
        Fecha1.Text = Now.ToShortDateString
        Fecha2.Text = Now.ToShortDateString
        MdBuscador.Campo_clave_tablas = 0

        MonedaPredeterminada()

        FlatRadioButton3.Checked = True
        FlatRadioButton6.Checked = True

        ' Focus returns to the first field of the Enter and arrow-key chain.
        Me.tb_d_sucursal.Focus()
    End Sub

    ''' <summary>
    ''' Sets captions, access keys and tooltips, then subscribes Salir to KeyPress. AddHandler adds
    ''' one more subscription per call, so Texto must run only once, as _Load does; a second call
    ''' would make Escape run Salir twice.
    ''' </summary>
    Sub Texto()
        Label1.Text = "Desde Sucursal"
        Label6.Text = "Hasta Sucursal"

        Label3.Text = "Desde Cliente"
        Label2.Text = "Hasta Cliente"

        Label13.Text = "Desde Vendedor"
        Label9.Text = "Hasta Vendedor"

        Label8.Text = "Desde Fecha"
        Label11.Text = "Hasta Fecha"

        Label16.Text = "Desde Marca"
        Label17.Text = "Hasta Marca"

        Label19.Text = "Desde Proveedor"
        Label20.Text = "Hasta Proveedor"

        cmdMostrar.Text = "&Mostrar"
        cmdLimpiar.Text = "&Limpiar"

        Tool.SetToolTip(cmdMostrar, "Muestra el Informe")
        Tool.SetToolTip(cmdLimpiar, "Limpia todos los criterios de seleccion")

        AddHandler KeyPress, AddressOf Salir
    End Sub

    ''' <summary>
    ''' AsignarEventos runs first, Limpiar then sets default criteria, Texto sets captions, and
    ''' Configuraciones runs last so the saved window state and colours are applied after the
    ''' defaults.
    ''' </summary>
    Private Sub _Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        AsignarEventos(Me)
        Limpiar()
        Texto()

        Configuraciones()
    End Sub

    ''' <summary>
    ''' Keystroke filter shared by every range box: a character not found in StringCadena is
    ''' swallowed. In this single-line If the Enter test sits in the Else branch, so Enter (13)
    ''' moves focus only when StringCadena contains it, and '*' (42) reaches the lookup only when it
    ''' is in StringCadena too.
    ''' </summary>
    Private Sub tb_d_sucursal_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles tb_d_sucursal.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))

        If InStr(StringCadena, Chr(KeyAscii)) = 0 Then KeyAscii = 0 Else If KeyAscii = 13 Then tb_h_sucursal.Focus()
        If KeyAscii = 42 Then
            ' Arguments are table, description column, key column, number column and caption; the
            ' rest stay empty for this table. Only a nonzero Campo_clave_tablas afterwards copies
            ' key to Tag, number to Text and description to the label, so a zero leaves the box
            ' unchanged.
            Buscar_Tabla("SUCURSAL", "DESSUCURSAL", "CODSUCURSAL", "NUMSUCURSAL", "Buscar Sucursal", "", "", "", "", "", "", "", "", "", "", "", "")
            If Not Campo_clave_tablas = 0 Then
                tb_d_sucursal.Tag = Campo_clave_tablas
                tb_d_sucursal.Text = Campo_numero_tablas
                lbl_d_sucursal.Text = Campo_descripcion_tablas
            End If
            ' The '*' is always swallowed, whether or not a row was picked, so it never lands in
            ' the box.
            KeyAscii = 0
        End If
        If KeyAscii = 0 Then e.Handled = True
    End Sub

    ''' <summary>
    ''' Same pattern; Enter advances to tb_d_cliente, continuing the order sucursal, cliente,
    ''' vendedor, Fecha1, Fecha2, marca, proveedor and finally cmdMostrar.
    ''' </summary>
    Private Sub tb_h_sucursal_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles tb_h_sucursal.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))

        If InStr(StringCadena, Chr(KeyAscii)) = 0 Then KeyAscii = 0 Else If KeyAscii = 13 Then tb_d_cliente.Focus()
        If KeyAscii = 42 Then
            Buscar_Tabla("SUCURSAL", "DESSUCURSAL", "CODSUCURSAL", "NUMSUCURSAL", "Buscar Sucursal", "", "", "", "", "", "", "", "", "", "", "", "")
            If Not Campo_clave_tablas = 0 Then
                tb_h_sucursal.Tag = Campo_clave_tablas
                tb_h_sucursal.Text = Campo_numero_tablas
                lbl_h_sucursal.Text = Campo_descripcion_tablas
            End If
            KeyAscii = 0
        End If
        If KeyAscii = 0 Then e.Handled = True
    End Sub

    Private Sub TextBox7_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)

    End Sub

    Private Sub TextBox8_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)

    End Sub

    Private Sub tb_d_cliente_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles tb_d_cliente.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))

        If InStr(StringCadena, Chr(KeyAscii)) = 0 Then KeyAscii = 0 Else If KeyAscii = 13 Then tb_h_cliente.Focus()
        If KeyAscii = 42 Then
            ' The client lookup fills the later argument slots with column and caption pairs
            ' (NOMBRE, NUMCEDULA, RUC, FECHAINGRESO) that the other lookups leave empty.
            Buscar_Tabla("CLIENTES", "APELLIDO", "CODCLIENTE", "NUMCLIENTE", "Buscar Clientes", "", "", "", "NOMBRE", "Nombre", "NUMCEDULA", "DNI", "RUC", "RUC", "FECHAINGRESO", "Fecha de Ingreso", "")
            If Not Campo_clave_tablas = 0 Then
                tb_d_cliente.Tag = Campo_clave_tablas
                tb_d_cliente.Text = Campo_numero_tablas
                lbl_d_cliente.Text = Campo_descripcion_tablas
            End If
            KeyAscii = 0
        End If
        If KeyAscii = 0 Then e.Handled = True
    End Sub

    Private Sub tb_h_cliente_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles tb_h_cliente.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))

        If InStr(StringCadena, Chr(KeyAscii)) = 0 Then KeyAscii = 0 Else If KeyAscii = 13 Then tb_d_vendedor.Focus()
        If KeyAscii = 42 Then
            Buscar_Tabla("CLIENTES", "APELLIDO", "CODCLIENTE", "NUMCLIENTE", "Buscar Clientes", "", "", "", "NOMBRE", "Nombre", "NUMCEDULA", "DNI", "RUC", "RUC", "FECHAINGRESO", "Fecha de Ingreso", "")
            If Not Campo_clave_tablas = 0 Then
                tb_h_cliente.Tag = Campo_clave_tablas
                tb_h_cliente.Text = Campo_numero_tablas
                lbl_h_cliente.Text = Campo_descripcion_tablas
            End If
            KeyAscii = 0
        End If
        If KeyAscii = 0 Then e.Handled = True
    End Sub

    Private Sub tb_d_vendedor_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles tb_d_vendedor.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))

        If InStr(StringCadena, Chr(KeyAscii)) = 0 Then KeyAscii = 0 Else If KeyAscii = 13 Then tb_h_vendedor.Focus()
        If KeyAscii = 42 Then
            ' The seller table is aliased V, so every column is qualified, and a correlated
            ' subquery adds the linked user's DESUSUARIO, or '' through ISNULL when there is none.
            Buscar_Tabla("VENDEDOR V", "V.DESVENDEDOR", "V.CODVENDEDOR", "V.NUMVENDEDOR", "Buscar Vendedor", "", "", "", "(ISNULL((SELECT DESUSUARIO FROM USUARIO U WHERE U.CODUSUARIO = V.USUARIO), ''))", "Usuario", "", "", "", "", "", "", "")
            If Not Campo_clave_tablas = 0 Then
                tb_d_vendedor.Tag = Campo_clave_tablas
                tb_d_vendedor.Text = Campo_numero_tablas
                lbl_d_vendedor.Text = Campo_descripcion_tablas
            End If
            KeyAscii = 0
        End If
        If KeyAscii = 0 Then e.Handled = True
    End Sub

    Private Sub tb_h_vendedor_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles tb_h_vendedor.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))

        ' Enter leaves the seller range for the first date box.
        If InStr(StringCadena, Chr(KeyAscii)) = 0 Then KeyAscii = 0 Else If KeyAscii = 13 Then Fecha1.Focus()
        If KeyAscii = 42 Then
            Buscar_Tabla("VENDEDOR V", "V.DESVENDEDOR", "V.CODVENDEDOR", "V.NUMVENDEDOR", "Buscar Vendedor", "", "", "", "(ISNULL((SELECT DESUSUARIO FROM USUARIO U WHERE U.CODUSUARIO = V.USUARIO), ''))", "Usuario", "", "", "", "", "", "", "")
            If Not Campo_clave_tablas = 0 Then
                tb_h_vendedor.Tag = Campo_clave_tablas
                tb_h_vendedor.Text = Campo_numero_tablas
                lbl_h_vendedor.Text = Campo_descripcion_tablas
            End If
            KeyAscii = 0
        End If
        If KeyAscii = 0 Then e.Handled = True
    End Sub

    ''' <summary>
    ''' Dates skip the StringCadena filter. Enter moves on and '*' shows Fecha1.Mensaje, but
    ''' e.Handled is never set here, so the '*' still reaches the date control.
    ''' </summary>
    Private Sub Fecha1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Fecha1.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))

        If KeyAscii = 13 Then Fecha2.Focus()
        If KeyAscii = 42 Then Principal.Mensaje(Me.Fecha1.Mensaje)

    End Sub

    Private Sub Fecha2_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Fecha2.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))

        ' Enter from the second date moves into the brand range.
        If KeyAscii = 13 Then tb_d_marca.Focus()
        If KeyAscii = 42 Then Principal.Mensaje(Me.Fecha2.Mensaje)

    End Sub

    Private Sub tb_d_sucursal9_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)

    End Sub

    Private Sub TxtMoneda1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)

        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))

        If InStr(StringCadena, Chr(KeyAscii)) = 0 Then KeyAscii = 0 Else If KeyAscii = 13 Then cmdMostrar.Focus()
        If KeyAscii = 0 Then e.Handled = True
    End Sub

    ''' <summary>
    ''' Up and Down walk the same order as Enter but wrap around: Up from this first field goes to
    ''' the last one, tb_h_proveedor. Setting Handled stops the box from also processing the arrow.
    ''' </summary>
    Private Sub tb_d_sucursal_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles tb_d_sucursal.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                Me.tb_h_proveedor.Focus()
                e.Handled = True
            Case Keys.Down
                Me.tb_h_sucursal.Focus()
                e.Handled = True
        End Select
    End Sub

    Private Sub tb_h_sucursal_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles tb_h_sucursal.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                Me.tb_d_sucursal.Focus()
                e.Handled = True
            Case Keys.Down
                Me.tb_d_cliente.Focus()
                e.Handled = True
        End Select
    End Sub

    Private Sub TextBox7_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs)

    End Sub

    Private Sub TextBox8_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs)

    End Sub

    Private Sub tb_d_cliente_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles tb_d_cliente.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                Me.tb_h_sucursal.Focus()
                e.Handled = True
            Case Keys.Down
                Me.tb_h_cliente.Focus()
                e.Handled = True
        End Select
    End Sub

    Private Sub tb_h_cliente_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles tb_h_cliente.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                Me.tb_d_cliente.Focus()
                e.Handled = True
            Case Keys.Down
                Me.tb_d_vendedor.Focus()
                e.Handled = True
        End Select
    End Sub

    Private Sub tb_d_vendedor_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles tb_d_vendedor.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                Me.tb_h_cliente.Focus()
                e.Handled = True
            Case Keys.Down
                Me.tb_h_vendedor.Focus()
                e.Handled = True
        End Select
    End Sub

    ''' <summary>
    ''' Down leaves the seller range for the first date box, matching the Enter order.
    ''' </summary>
    Private Sub tb_h_vendedor_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles tb_h_vendedor.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                Me.tb_d_vendedor.Focus()
                e.Handled = True
            Case Keys.Down
                Me.Fecha1.Focus()
                e.Handled = True
        End Select
    End Sub

    Private Sub Fecha1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Fecha1.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                Me.tb_h_vendedor.Focus()
                e.Handled = True
            Case Keys.Down
                Me.Fecha2.Focus()
                e.Handled = True
        End Select
    End Sub

    ''' <summary>
    ''' Down from the second date enters the brand range, mirroring Enter in Fecha2_KeyPress.
    ''' </summary>
    Private Sub Fecha2_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Fecha2.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                Me.Fecha1.Focus()
                e.Handled = True
            Case Keys.Down
                Me.tb_d_marca.Focus()
                e.Handled = True
        End Select
    End Sub

    Private Sub tb_d_sucursal9_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs)

    End Sub

    Private Sub TxtMoneda1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs)

    End Sub

    Private Sub cmdLimpiar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdLimpiar.Click
        Limpiar()
    End Sub

    ''' <summary>
    ''' Condiciones is rebuilt only when Validaciones passes, and ArmarCondicion must run before
    ''' VentasMarcaCliente because the export reads the field as it stands.
    ''' </summary>
    Private Sub cmdMostrar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdMostrar.Click

        If Validaciones() = True Then
            ArmarCondicion()
            VentasMarcaCliente()
        End If
    End Sub
    ''' <summary>
    ''' Turns the radio groups into codes: t1 is 1 for FlatRadioButton1, 2 for FlatRadioButton2 and
    ''' 3 otherwise; t2 is 1, 2 or 3 from FlatRadioButton4, FlatRadioButton5 or neither. tipo is
    ''' always 0 here.
    ''' </summary>
    Private Sub VentasMarcaCliente()
        Dim tipo As Byte = 0
        Dim t1 As Byte
        Dim t2 As Byte
        If FlatRadioButton1.Checked = True Then
            t1 = 1
        Else
            If FlatRadioButton2.Checked = True Then
                t1 = 2
            Else
                t1 = 3
            End If
        End If
        If FlatRadioButton4.Checked = True Then
            t2 = 1
        Else
            If FlatRadioButton5.Checked = True Then
                t2 = 2
            Else
                t2 = 3
            End If
        End If
        Dim dsEx As DataSet
        Dim openFile As New SaveFileDialog()
        Dim fileName As String
        fileName = ""
        ' The dialog only picks the output path. Cancelling leaves fileName as "", which shows a
        ' message and skips both the query and the export.
        If openFile.ShowDialog() = DialogResult.OK Then
            fileName = openFile.FileName
        End If
        If fileName Is Nothing Or fileName = "" Then
            Principal.Mensaje("No ha Seleccionado directorio para exportar")
        Else
            ' Passes each range's number and label text, both dates as FechaCadena strings,
            ' condiciones and the three codes. The returned DataSet must hold a Detalle table with
            ' every Campo and numero column that CreaObjetoExcel reads.
            dsEx = informe.infVentasMarcaCliente(canDecimales, Me.tb_d_sucursal.Text, Me.lbl_d_sucursal.Text, Me.tb_h_sucursal.Text, Me.lbl_h_sucursal.Text, Me.tb_d_cliente.Text, Me.lbl_d_cliente.Text, Me.tb_h_cliente.Text, Me.lbl_h_cliente.Text, Me.tb_d_vendedor.Text, Me.lbl_d_vendedor.Text, Me.tb_h_vendedor.Text, Me.lbl_h_vendedor.Text, Me.Fecha1.FechaCadena, Me.Fecha2.FechaCadena, Me.tb_d_marca.Text, Me.lbl_d_marca.Text, Me.tb_h_marca.Text, Me.lbl_h_marca.Text, Me.tb_d_proveedor.Text, Me.lbl_d_proveedor.Text, Me.tb_h_proveedor.Text, Me.lbl_h_proveedor.Text, condiciones, tipo, t1, t2)
            CreaObjetoExcel(dsEx, fileName)
        End If
    End Sub

    ''' <summary>
    ''' Starts Excel through COM, so Excel must be installed on the machine. It writes a bold Arial
    ''' 10 header row, then one row per entry in the Detalle default view while updating the
    ''' progress panel, and finally shows Excel and saves the workbook to fileName.
    ''' </summary>
    Public Sub CreaObjetoExcel(ByVal dsEx As DataSet, ByVal fileName As String)
        Dim dtexcel As New DataTable()
        Dim excelApp As Microsoft.Office.Interop.Excel.Application = CreateObject("Excel.Application")
        Dim excelWb As Microsoft.Office.Interop.Excel.Workbook = excelApp.Workbooks.Add
        Dim excelWs As Microsoft.Office.Interop.Excel.Worksheet = excelWb.Worksheets(1)
        Dim i, w As Long

        ' CREACION DE PRIMERA FILA DE NOMBRES DE COLUMNA
        w = 1
        ' Maximum is set to the row count so that ProgressBar1.Value = w - 1 reaches it exactly on
        ' the last row; with zero rows only the header is written.
        labelProgreso.Text = "Cargando 0 de " & dsEx.Tables("Detalle").DefaultView.Count & " registros"
        panelProgreso.Visible = True
        ProgressBar1.Minimum = 0
        ProgressBar1.Maximum = dsEx.Tables("Detalle").DefaultView.Count


        ' colexc and Colexdataset are parallel arrays of 35 entries each: entry k of the first
        ' heads worksheet column k + 1, and entry k of the second fills that column. For example,
        ' the 27th header, PRECIO SIN IVA, is filled from numero8. Any reorder or new column must
        ' change both arrays at the same position.
        Dim colexc As String() = {"NUMSUCURSAL", "SUCURSAL", "COD. VENDEDOR", "VENDEDOR", "MODALIDAD", "NUMCLIENTE", "CEDULA", "CLIENTE", "TIPOCLIENTE", "ZONA", "DIRECCION", "CODIGOBARRA", "DESCRIPCION", "PESO", "FAMILIA", "MARCA", "LINEA", "RUBRO", "CATEGORIA", "SUBCATEGORIA", "COD. PROVEEDOR", "PROVEEDOR", "FECHAVENTA", "MES", "AÑO", "COSTO", "PRECIO SIN IVA", "IVA", "PRECIO CON IVA", "DESCUENTO", "CANTIDAD", "SUBTOTAL SIN IVA", "SUBTOTAL CON IVA", "LISTA PRECIO", "STOCK EN DEPOSITO"}

        Dim Colexdataset As String() = {"Campo1", "Campo11", "Campo15", "Campo7", "Campo12", "Campo3", "Campo17", "Campo5", "Campo27", "Campo4", "Campo6", "Campo18", "Campo8", "Campo20", "Campo16", "Campo26", "Campo22", "Campo23", "Campo24", "Campo25", "Campo28", "Campo29", "Campo2", "Campo13", "campo14", "numero6", "numero8", "campo19", "numero9", "numero5", "numero1", "numero10", "numero7", "Campo21", "Campo30"}

        Dim _campo As Integer = 0

        ' _campo is incremented before use because Excel cell indexes start at 1, so the first
        ' header lands in column 1.
        For Each campo As Object In colexc

            _campo = _campo + 1
            excelWs.Cells(1, _campo) = campo.ToString
            excelWs.Cells(1, _campo).Font.Bold = True
            excelWs.Cells(1, _campo).Font.Size = 10
            excelWs.Cells(1, _campo).Font.Name = "ARIAL"

        Next

        ' Rows are read through DefaultView, so its Sort and RowFilter decide order and
        ' membership. w started at 1, so the first data row goes to worksheet row 2, below the
        ' header.
        For i = 0 To dsEx.Tables("Detalle").DefaultView.Count - 1

            w = w + 1
            Dim j As Integer = 1
            Dim k As Integer = 0

            For k = 0 To Colexdataset.Length - 1
                ' "detalle" differs in case from "Detalle"; DataSet table lookup falls back to a
                ' case-insensitive match when no name matches exactly. Each cell is written by its
                ' own COM call.
                excelWs.Cells(w, j) = dsEx.Tables("detalle").DefaultView(CInt(i))(Colexdataset(k))
                j = j + 1
            Next
            labelProgreso.Text = "Cargando " & (w - 1) & " de " & ProgressBar1.Maximum & " registros"
            ProgressBar1.Value = w - 1
        Next
        panelProgreso.Visible = False
        ' Excel is shown before SaveAs, so the user sees the sheet while it is being saved.
        excelWs.Application.Visible = True
        excelWs.SaveAs(fileName)
    End Sub

    ''' <summary>
    ''' Doubles every single quote so a value stays inside its SQL string literal; for example A'B
    ''' becomes A''B.
    ''' </summary>
    Private Function SinComillas(ByVal valor As String) As String
        Return valor.Replace("'", "''")
    End Function

    ''' <summary>
    ''' Builds each range as "AND col &gt;= 'from' AND col &lt;= 'to'" when both ends are filled, as
    ''' only &gt;= or only &lt;= when one end is filled, and adds nothing when both are blank after
    ''' Trim. Every fragment starts with AND, so the string can only follow an existing condition in
    ''' the consuming query, which must define the aliases S, CL, VE, V, MA and PR.
    ''' </summary>
    Private Sub ArmarCondicion()
        condiciones = ""

        If Me.tb_d_sucursal.Text.Trim.Length <> 0 And Me.tb_h_sucursal.Text.Trim.Length <> 0 Then
            condiciones = condiciones & "AND S.NUMSUCURSAL >= '" & SinComillas(Me.tb_d_sucursal.Text.Trim) & "' AND S.NUMSUCURSAL <= '" & SinComillas(Me.tb_h_sucursal.Text.Trim) + "' "
        End If
        ' Only desde filled: for example, a desde of " 3 " with an empty hasta gives "AND
        ' S.NUMSUCURSAL >= '3' ", because the trimmed text is what gets quoted.
        If Me.tb_d_sucursal.Text.Trim.Length <> 0 And Me.tb_h_sucursal.Text.Trim.Length = 0 Then
            condiciones = condiciones & "AND S.NUMSUCURSAL >= '" & SinComillas(Me.tb_d_sucursal.Text.Trim) + "' "
        End If
        If Me.tb_d_sucursal.Text.Trim.Length = 0 And Me.tb_h_sucursal.Text.Trim.Length <> 0 Then
            condiciones = condiciones & "AND S.NUMSUCURSAL <= '" & SinComillas(Me.tb_h_sucursal.Text.Trim) + "' "
        End If
        If Me.tb_d_cliente.Text.Trim.Length <> 0 And Me.tb_h_cliente.Text.Trim.Length <> 0 Then
            condiciones = condiciones & "AND CL.NUMCLIENTE >= '" & SinComillas(Me.tb_d_cliente.Text.Trim) & "' AND CL.NUMCLIENTE <= '" & SinComillas(Me.tb_h_cliente.Text.Trim) + "' "
        End If
        If Me.tb_d_cliente.Text.Trim.Length <> 0 And Me.tb_h_cliente.Text.Trim.Length = 0 Then
            condiciones = condiciones & "AND CL.NUMCLIENTE >= '" & SinComillas(Me.tb_d_cliente.Text.Trim) + "' "
        End If
        If Me.tb_d_cliente.Text.Trim.Length = 0 And Me.tb_h_cliente.Text.Trim.Length <> 0 Then
            condiciones = condiciones & "AND CL.NUMCLIENTE <= '" & SinComillas(Me.tb_h_cliente.Text.Trim) + "' "
        End If
        If Me.tb_d_vendedor.Text.Trim.Length <> 0 And Me.tb_h_vendedor.Text.Trim.Length <> 0 Then
            condiciones = condiciones & "AND VE.NUMVENDEDOR >= '" & SinComillas(Me.tb_d_vendedor.Text.Trim) & "' AND VE.NUMVENDEDOR <= '" & SinComillas(Me.tb_h_vendedor.Text.Trim) + "' "

        End If
        If Me.tb_d_vendedor.Text.Trim.Length <> 0 And Me.tb_h_vendedor.Text.Trim.Length = 0 Then
            condiciones = condiciones & "AND VE.NUMVENDEDOR >= '" & SinComillas(Me.tb_d_vendedor.Text.Trim) + "' "
        End If
        If Me.tb_d_vendedor.Text.Trim.Length = 0 And Me.tb_h_vendedor.Text.Trim.Length <> 0 Then
            condiciones = condiciones & "AND VE.NUMVENDEDOR <= '" & SinComillas(Me.tb_h_vendedor.Text.Trim) + "' "
        End If
        ' FlatRadioButton1 and FlatRadioButton2 restrict TIPOPRECIO to 1 or 2; any other choice
        ' adds no price-type filter.
        If FlatRadioButton1.Checked = True Then
            Condiciones = Condiciones + " AND V.TIPOPRECIO = 1 "
        ElseIf FlatRadioButton2.Checked = True Then
            condiciones = condiciones + " AND V.TIPOPRECIO = 2 "
        End If
        ' FlatRadioButton4 maps to MODALIDADPAGO = 0 and FlatRadioButton5 to 1, while
        ' VentasMarcaCliente codes the same buttons as t2 = 1 and 2.
        If FlatRadioButton4.Checked = True Then
            condiciones = condiciones + " AND V.MODALIDADPAGO = 0 "
        ElseIf FlatRadioButton5.Checked = True Then
            condiciones = condiciones + " AND V.MODALIDADPAGO = 1 "
        End If
        If Me.tb_d_marca.Text.Trim.Length <> 0 And Me.tb_h_marca.Text.Trim.Length <> 0 Then
            condiciones = condiciones & "AND MA.NUMMARCA >= '" & SinComillas(Me.tb_d_marca.Text.Trim) & "' AND MA.NUMMARCA <= '" & SinComillas(Me.tb_h_marca.Text.Trim) + "' "
        End If
        If Me.tb_d_marca.Text.Trim.Length <> 0 And Me.tb_h_marca.Text.Trim.Length = 0 Then
            condiciones = condiciones & "AND MA.NUMMARCA >= '" & SinComillas(Me.tb_d_marca.Text.Trim) + "' "
        End If
        If Me.tb_d_marca.Text.Trim.Length = 0 And Me.tb_h_marca.Text.Trim.Length <> 0 Then
            condiciones = condiciones & "AND MA.NUMMARCA <= '" & SinComillas(Me.tb_h_marca.Text.Trim) + "' "

        End If
        If Me.tb_d_proveedor.Text.Trim.Length <> 0 And Me.tb_h_proveedor.Text.Trim.Length <> 0 Then
            condiciones = condiciones & " AND PR.NUMPROVEEDOR >= '" & SinComillas(Me.tb_d_proveedor.Text.Trim) & "' AND PR.NUMPROVEEDOR <= '" & SinComillas(Me.tb_h_proveedor.Text.Trim) + "' "
        End If
        If Me.tb_d_proveedor.Text.Trim.Length <> 0 And Me.tb_h_proveedor.Text.Trim.Length = 0 Then
            condiciones = condiciones & " AND PR.NUMPROVEEDOR >= '" & SinComillas(Me.tb_d_proveedor.Text.Trim) + "' "
        End If
        If Me.tb_d_proveedor.Text.Trim.Length = 0 And Me.tb_h_proveedor.Text.Trim.Length <> 0 Then
            condiciones = condiciones & " AND PR.NUMPROVEEDOR <= '" & SinComillas(Me.tb_h_proveedor.Text.Trim) + "' "
        End If
    End Sub
    ''' <summary>
    ''' Checks a range only when both ends are filled. The first reversed range shows a message,
    ''' focuses its hasta box and returns False, so later checks are skipped. Codes are compared as
    ''' untrimmed text, not numbers: desde "9" with hasta "10" is rejected because "9" sorts after
    ''' "1".
    ''' </summary>
    Public Function Validaciones() As Boolean


        If Me.tb_d_sucursal.Text.Trim.Length <> 0 And Me.tb_h_sucursal.Text.Trim.Length <> 0 Then
            If Me.tb_d_sucursal.Text > Me.tb_h_sucursal.Text Then
                Principal.Mensaje("El Hasta no puede ser menor al desde. Favor Verifique....")
                tb_h_sucursal.Focus()
                Return False
            End If
        End If
        If Me.tb_d_cliente.Text.Trim.Length <> 0 And Me.tb_h_cliente.Text.Trim.Length <> 0 Then
            If Me.tb_d_cliente.Text > Me.tb_h_cliente.Text Then
                Principal.Mensaje("El Hasta no puede ser menor al desde. Favor Verifique....")
                tb_h_cliente.Focus()
                Return False
            End If
        End If
        If Me.tb_d_vendedor.Text.Trim.Length <> 0 And Me.tb_h_vendedor.Text.Trim.Length <> 0 Then
            If Me.tb_d_vendedor.Text > Me.tb_h_vendedor.Text Then
                Principal.Mensaje("El Hasta no puede ser menor al desde. Favor Verifique....")
                tb_h_vendedor.Focus()
                Return False
            End If
        End If
        ' Dates are checked only when both FechaCadena strings are non-empty, and are then
        ' compared as FechaDate values, so equal dates pass.
        If Not Fecha1.FechaCadena = "" And Not Fecha2.FechaCadena = "" Then
            If Fecha2.FechaDate < Fecha1.FechaDate Then
                Principal.Mensaje("La fecha desde debe ser Menor")
                Fecha2.Focus()
                Return False
            End If
        End If
        If Me.tb_d_marca.Text.Trim.Length <> 0 And Me.tb_h_marca.Text.Trim.Length <> 0 Then
            ' Written as hasta < desde, the same test as the desde > hasta form used for the
            ' earlier ranges.
            If Me.tb_h_marca.Text < Me.tb_d_marca.Text Then
                Principal.Mensaje("El Hasta no puede ser menor al desde. Favor Verifique....")
                tb_h_marca.Focus()
                Return False
            End If
        End If
        If Me.tb_d_proveedor.Text.Trim.Length <> 0 And Me.tb_h_proveedor.Text.Trim.Length <> 0 Then
            If Me.tb_h_proveedor.Text < Me.tb_d_proveedor.Text Then
                Principal.Mensaje("El Hasta no puede ser menor al desde. Favor Verifique....")
                tb_h_proveedor.Focus()
                Return False
            End If
        End If
        Return True
    End Function

    ''' <summary>
    ''' On leaving the box, descripcion_rango receives the box, its label, the number column, the
    ''' table, the description expression and Principal.EmpCodigo; whatever it returns is passed to
    ''' Principal.Mensaje.
    ''' </summary>
    Private Sub tb_d_sucursal_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles tb_d_sucursal.Validated
        Principal.Mensaje(Principal.funcion.descripcion_rango(tb_d_sucursal, lbl_d_sucursal, "NUMSUCURSAL", "SUCURSAL", "DESSUCURSAL", Principal.EmpCodigo))
    End Sub

    Private Sub tb_h_sucursal_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles tb_h_sucursal.Validated
        Principal.Mensaje(Principal.funcion.descripcion_rango(tb_h_sucursal, lbl_h_sucursal, "NUMSUCURSAL", "SUCURSAL", "DESSUCURSAL", Principal.EmpCodigo))
    End Sub

    Private Sub TextBox7_Validated(ByVal sender As Object, ByVal e As System.EventArgs)

    End Sub

    Private Sub TextBox8_Validated(ByVal sender As Object, ByVal e As System.EventArgs)

    End Sub

    Private Sub tb_d_cliente_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles tb_d_cliente.Validated
        ' The client description is built in SQL as RTRIM(APELLIDO), two spaces, then
        ' RTRIM(NOMBRE).
        Principal.Mensaje(Principal.funcion.descripcion_rango(tb_d_cliente, lbl_d_cliente, "NUMCLIENTE", "CLIENTES", "RTRIM(APELLIDO)+ '  '+RTRIM(NOMBRE)", Principal.EmpCodigo))
    End Sub

    Private Sub tb_h_cliente_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles tb_h_cliente.Validated
        Principal.Mensaje(Principal.funcion.descripcion_rango(tb_h_cliente, lbl_h_cliente, "NUMCLIENTE", "CLIENTES", "RTRIM(APELLIDO)+ '  '+RTRIM(NOMBRE)", Principal.EmpCodigo))
    End Sub

    Private Sub tb_d_vendedor_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles tb_d_vendedor.Validated
        ' The seller description reads DESVENDEDOR unqualified, since no alias is used here,
        ' unlike the aliased lookup query.
        Principal.Mensaje(Principal.funcion.descripcion_rango(tb_d_vendedor, lbl_d_vendedor, "NUMVENDEDOR", "VENDEDOR", "DESVENDEDOR", Principal.EmpCodigo))
    End Sub

    Private Sub tb_h_vendedor_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles tb_h_vendedor.Validated
        Principal.Mensaje(Principal.funcion.descripcion_rango(tb_h_vendedor, lbl_h_vendedor, "NUMVENDEDOR", "VENDEDOR", "DESVENDEDOR", Principal.EmpCodigo))
    End Sub

    Private Sub Fecha1_Validated(ByVal sender As Object, ByVal e As System.EventArgs)
        Principal.Mensaje(Me.Fecha1.Mensaje)
    End Sub

    Private Sub Fecha2_Validated(ByVal sender As Object, ByVal e As System.EventArgs)
        Principal.Mensaje(Me.Fecha2.Mensaje)
    End Sub

    Private Sub tb_d_sucursal9_Validated(ByVal sender As Object, ByVal e As System.EventArgs)

    End Sub

    Private Sub MonedaPredeterminada()

    End Sub

    Private Sub MonedaCotizacion()

    End Sub

    Private Sub DecimalMoneda()

    End Sub

    ''' <summary>
    ''' Arrow navigation enters the brand range from Fecha2 and continues down to the supplier
    ''' range.
    ''' </summary>
    Private Sub tb_d_marca_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles tb_d_marca.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                Me.Fecha2.Focus()
                e.Handled = True
            Case Keys.Down
                Me.tb_h_marca.Focus()
                e.Handled = True
        End Select
    End Sub

    Private Sub tb_h_marca_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles tb_h_marca.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                Me.tb_d_marca.Focus()
                e.Handled = True
            Case Keys.Down
                Me.tb_d_proveedor.Focus()
                e.Handled = True
        End Select
    End Sub

    Private Sub tb_d_proveedor_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles tb_d_proveedor.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                Me.tb_h_marca.Focus()
                e.Handled = True
            Case Keys.Down
                Me.tb_h_proveedor.Focus()
                e.Handled = True
        End Select
    End Sub

    ''' <summary>
    ''' Down from the last field wraps to tb_d_sucursal, closing the arrow-key loop, whereas Enter
    ''' from this box goes to cmdMostrar.
    ''' </summary>
    Private Sub tb_h_proveedor_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles tb_h_proveedor.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                Me.tb_d_proveedor.Focus()
                e.Handled = True
            Case Keys.Down
                Me.tb_d_sucursal.Focus()
                e.Handled = True
        End Select
    End Sub

    Private Sub tb_d_marca_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles tb_d_marca.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))

        If InStr(StringCadena, Chr(KeyAscii)) = 0 Then KeyAscii = 0 Else If KeyAscii = 13 Then tb_h_marca.Focus()
        If KeyAscii = 42 Then
            ' Brand lookup, same pattern as the branch boxes: table MARCA, description DESMARCA,
            ' key CODMARCA, number NUMMARCA.
            Buscar_Tabla("MARCA", "DESMARCA", "CODMARCA", "NUMMARCA", "Buscar Marca", "", "", "", "", "", "", "", "", "", "", "", "")
            If Not Campo_clave_tablas = 0 Then
                tb_d_marca.Tag = Campo_clave_tablas
                tb_d_marca.Text = Campo_numero_tablas
                lbl_d_marca.Text = Campo_descripcion_tablas
            End If
            KeyAscii = 0
        End If
        If KeyAscii = 0 Then e.Handled = True
    End Sub

    Private Sub tb_h_marca_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles tb_h_marca.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))

        If InStr(StringCadena, Chr(KeyAscii)) = 0 Then KeyAscii = 0 Else If KeyAscii = 13 Then tb_d_proveedor.Focus()
        If KeyAscii = 42 Then
            Buscar_Tabla("MARCA", "DESMARCA", "CODMARCA", "NUMMARCA", "Buscar Marca", "", "", "", "", "", "", "", "", "", "", "", "")
            If Not Campo_clave_tablas = 0 Then
                tb_h_marca.Tag = Campo_clave_tablas
                tb_h_marca.Text = Campo_numero_tablas
                lbl_h_marca.Text = Campo_descripcion_tablas
            End If
            KeyAscii = 0
        End If
        If KeyAscii = 0 Then e.Handled = True
    End Sub

    Private Sub tb_d_proveedor_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles tb_d_proveedor.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))

        If InStr(StringCadena, Chr(KeyAscii)) = 0 Then KeyAscii = 0 Else If KeyAscii = 13 Then tb_h_proveedor.Focus()
        If KeyAscii = 42 Then
            ' The supplier description joins first name and surname in SQL, whereas the client
            ' lookup's description column is APELLIDO alone.
            Buscar_Tabla("PROVEEDOR", "RTRIM(NOMBRE) + ' ' + RTRIM(APELLIDO)", "CODPROVEEDOR", "NUMPROVEEDOR", "Buscar Proveedor", "", "", "", "", "", "", "", "", "", "", "", "")
            If Not Campo_clave_tablas = 0 Then
                tb_d_proveedor.Tag = Campo_clave_tablas
                tb_d_proveedor.Text = Campo_numero_tablas
                lbl_d_proveedor.Text = Campo_descripcion_tablas
            End If
            KeyAscii = 0
        End If
        If KeyAscii = 0 Then e.Handled = True
    End Sub

    Private Sub tb_h_proveedor_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles tb_h_proveedor.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))

        ' From the last range field Enter moves to cmdMostrar instead of wrapping, so the next
        ' Enter can trigger the export.
        If InStr(StringCadena, Chr(KeyAscii)) = 0 Then KeyAscii = 0 Else If KeyAscii = 13 Then cmdMostrar.Focus()
        If KeyAscii = 42 Then
            Buscar_Tabla("PROVEEDOR", "RTRIM(NOMBRE) + ' ' + RTRIM(APELLIDO)", "CODPROVEEDOR", "NUMPROVEEDOR", "Buscar Proveedor", "", "", "", "", "", "", "", "", "", "", "", "")
            If Not Campo_clave_tablas = 0 Then
                tb_h_proveedor.Tag = Campo_clave_tablas
                tb_h_proveedor.Text = Campo_numero_tablas
                lbl_h_proveedor.Text = Campo_descripcion_tablas
            End If
            KeyAscii = 0
        End If
        If KeyAscii = 0 Then e.Handled = True
    End Sub

    ''' <summary>
    ''' Uses the same description expression as the supplier lookup in tb_d_proveedor_KeyPress.
    ''' </summary>
    Private Sub tb_d_proveedor_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles tb_d_proveedor.Validated
        Principal.Mensaje(Principal.funcion.descripcion_rango(tb_d_proveedor, lbl_d_proveedor, "NUMPROVEEDOR", "PROVEEDOR", "RTRIM(NOMBRE) + ' ' + RTRIM(APELLIDO)", Principal.EmpCodigo))
    End Sub

    Private Sub tb_h_proveedor_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles tb_h_proveedor.Validated
        Principal.Mensaje(Principal.funcion.descripcion_rango(tb_h_proveedor, lbl_h_proveedor, "NUMPROVEEDOR", "PROVEEDOR", "RTRIM(NOMBRE) + ' ' + RTRIM(APELLIDO)", Principal.EmpCodigo))
    End Sub

    ''' <summary>
    ''' Brand description comes from DESMARCA, the same column the brand lookup shows.
    ''' </summary>
    Private Sub tb_d_marca_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles tb_d_marca.Validated
        Principal.Mensaje(Principal.funcion.descripcion_rango(tb_d_marca, lbl_d_marca, "NUMMARCA", "MARCA", "DESMARCA", Principal.EmpCodigo))
    End Sub

    Private Sub tb_h_marca_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles tb_h_marca.Validated
        Principal.Mensaje(Principal.funcion.descripcion_rango(tb_h_marca, lbl_h_marca, "NUMMARCA", "MARCA", "DESMARCA", Principal.EmpCodigo))
    End Sub

    Private Sub tb_d_sucursal_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles tb_d_sucursal.TextChanged

    End Sub

    Private Sub tb_h_proveedor_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles tb_h_proveedor.TextChanged

    End Sub

    Private Sub tb_d_marca_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles tb_d_marca.TextChanged

    End Sub

    Private Sub tb_h_marca_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles tb_h_marca.TextChanged

    End Sub

    Private Sub tb_d_proveedor_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles tb_d_proveedor.TextChanged

    End Sub

    Private Sub Label4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Label4.Click

    End Sub
End Class
End Namespace

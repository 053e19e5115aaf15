' Collects from/to ranges for branch, product barcode, ledger account and date. It checks them,
' turns them into a SQL filter fragment and opens the inventory-by-date report in a new viewer
' window. On load, Texto sets the captions and hooks the Escape handler, Limpiar resets the
' fields, and Configuraciones runs last so that the window state and gradient colours saved in
' ElriVo.xml win. _Closing writes those values back to the same file. Enter, the arrow keys and
' '*' lookups move the user through the fields. The lookup results come back through the shared
' Campo_*_tablas values. The filter passes from ArmarCondicion to infInfFechaInventario through
' the condicion field, so ArmarCondicion must run first.
Imports System.xml
Imports system.IO
Imports system.Drawing.Drawing2D
Imports System.Drawing.Printing
Namespace Stock
Partial Public Class InfFechaInventario
    Private i As Integer
    ''' <summary>
    ''' SQL fragment rebuilt on every Mostrar click by ArmarCondicion and read by
    ''' infInfFechaInventario. When not empty it always starts with "AND ".
    ''' </summary>
    Private condicion As String
    ''' <summary>
    ''' Colour names captured when either picker changes. They are only assigned in ColorChanged,
    ''' and _Closing writes them to the MadreColor1 and MadreColor2 entries exactly as held.
    ''' </summary>
    Private Color1 As String
    Private Color2 As String

    ''' <summary>
    ''' Refresh repaints the gradient with the new colours. Color.Name gives a known colour name
    ''' such as "Red", or the hex ARGB digits for a custom colour. That string is what gets
    ''' persisted at close.
    ''' </summary>
    Private Sub ColorChanged(ByVal sender As Object, ByVal e As EventArgs) Handles BottomRightColor.ColorChanged, TopLeftColor.ColorChanged
        Refresh()
        Color1 = TopLeftColor.Color.Name.ToString
        Color2 = BottomRightColor.Color.Name.ToString

    End Sub

    ''' <summary>
    ''' Paints the whole client area as a diagonal gradient, from TopLeftColor at the top-left
    ''' corner to BottomRightColor at the bottom-right corner. MyBase is not called, so the default
    ''' background is never drawn. The empty Catch swallows brush errors; LinearGradientBrush throws
    ''' on a zero-width or zero-height rectangle, for example when the form is minimized. The
    ''' Finally still disposes any brush that was created.
    ''' </summary>
    Protected Overrides Sub OnPaintBackground(ByVal e As System.Windows.Forms.PaintEventArgs)
        Dim Brocha As Brush = Nothing
        Try
            Try
                Brocha = New System.Drawing.Drawing2D.LinearGradientBrush(Me.ClientRectangle, TopLeftColor.Color, _
                    BottomRightColor.Color, LinearGradientMode.ForwardDiagonal)
                e.Graphics.FillRectangle(Brocha, Me.ClientRectangle)
            Catch
            End Try
        Finally
            If Brocha IsNot Nothing Then Brocha.Dispose()
        End Try
    End Sub

    ''' <summary>
    ''' A full Refresh is needed because the gradient depends on the client size. Without it only
    ''' the newly exposed strip would be repainted, leaving a mismatched band.
    ''' </summary>
    Private Sub _Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Resize
        Me.Refresh()
    End Sub

    ''' <summary>
    ''' Reads ElriVo.xml from the folder of the executing assembly. Load throws if the file is
    ''' missing. Every add element under configuration/Usuario needs key and value attributes, or
    ''' reading them throws.
    ''' </summary>
    Private Sub Configuraciones()
        Dim RegKey As Reflection.Assembly
        Dim ruta As String
        Dim dir As String
        RegKey = System.Reflection.Assembly.GetExecutingAssembly
        ruta = RegKey.Location
        'acceso a la ruta de acceso del ejecutable 
        dir = ruta
        'de la ruta de acceso obtiene el path del ultimo directorio 
        dir = Path.GetDirectoryName(ruta)
        ' The settings file must sit beside the executable. The path is built by plain
        ' concatenation with a backslash separator.
        Dim Archivo As New IO.FileInfo(dir + "\ElriVo.xml")
        Dim Docu As New Xml.XmlDocument
        Docu.Load(Archivo.FullName)
        'Busca el valor de Pantalla Maximizada
        For Each Nodito As XmlNode In Docu("configuration")("Usuario")
            If Nodito.Name = "add" Then
                ' An entry keyed by this form's Name holds the window state. Only "1" maximizes;
                ' any other value, including "0", gives a normal window.
                If Nodito.Attributes.GetNamedItem("key").Value = Name.ToString Then
                    If Nodito.Attributes.GetNamedItem("value").Value = "1" Then
                        Me.WindowState = FormWindowState.Maximized
                    Else : Me.WindowState = FormWindowState.Normal
                    End If

                End If
                ' The colour strings written by _Closing from Color.Name are turned back into
                ' colours through Funcion.AColor.
                If Nodito.Attributes.GetNamedItem("key").Value = "MadreColor1" Then
                    Me.TopLeftColor.Color = Global.Funcion.Funcion.AColor(Nodito.Attributes.GetNamedItem("value").Value.ToString)
                End If
                If Nodito.Attributes.GetNamedItem("key").Value = "MadreColor2" Then
                    Me.BottomRightColor.Color = Global.Funcion.Funcion.AColor(Nodito.Attributes.GetNamedItem("value").Value.ToString)

                End If
            End If
        Next
    End Sub
    ''' <summary>
    ''' Mirror of Configuraciones. It rewrites the value attribute of matching add entries and saves
    ''' the whole document over the same file. Only entries that already exist are updated; no new
    ''' add elements are created. Load throws if the file is missing, so the close then raises an
    ''' error.
    ''' </summary>
    Private Sub _Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles MyBase.Closing
        Dim RegKey As Reflection.Assembly
        Dim ruta As String
        Dim dir As String
        RegKey = System.Reflection.Assembly.GetExecutingAssembly
        ruta = RegKey.Location
        'acceso a la ruta de acceso del ejecutable 
        dir = ruta
        'de la ruta de acceso obtiene el path del ultimo directorio 
        dir = Path.GetDirectoryName(ruta)
        Dim Archivo As New IO.FileInfo(dir + "\ElriVo.xml")
        Dim Docu As New Xml.XmlDocument
        Docu.Load(Archivo.FullName)
        'Busca el valor de Pantalla Maximizada
        For Each Nodito As XmlNode In Docu("configuration")("Usuario")
            If Nodito.Name = "add" Then
                If Nodito.Attributes.GetNamedItem("key").Value = Name.ToString Then
                    ' Stores "1" for maximized and "0" for anything else, which matches the test
                    ' Configuraciones applies on the next load.
                    If Me.WindowState = FormWindowState.Maximized Then
                        Nodito.Attributes.GetNamedItem("value").Value = "1"
                    Else
                        Nodito.Attributes.GetNamedItem("value").Value = "0"
                    End If
                End If
                If Nodito.Attributes.GetNamedItem("key").Value = "MadreColor1" Then
                    Nodito.Attributes.GetNamedItem("value").Value = Color1
                End If
                If Nodito.Attributes.GetNamedItem("key").Value = "MadreColor2" Then
                    Nodito.Attributes.GetNamedItem("value").Value = Color2
                End If
            End If
        Next
        ' Saving happens after the whole loop, so all three values are written together in one
        ' file write.
        Docu.Save(Archivo.FullName)
    End Sub
    ''' <summary>
    ''' Attached to the form's KeyPress in Texto. Character code 27 is Escape, which closes the form
    ''' and so triggers _Closing.
    ''' </summary>
    Private Sub Salir(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)

        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If KeyAscii = 27 Then Me.Close()

    End Sub
    ''' <summary>
    ''' Resets every range to empty and both dates to today. It then puts focus on the first branch
    ''' box. The Tag values from earlier lookups are not cleared, but ArmarCondicion reads only Text
    ''' and Cuenta, so an old Tag does not change the filter.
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
        Label26.Text = ""
        Label28.Text = ""
        ' The account boxes are cleared through their Reset property instead of Text.
        TxtConta1.Reset = True
        TxtConta2.Reset = True
        ' ResetText and then an explicit assignment give both date boxes today's short date, so an
        ' untouched form reports only the current day.
        Fecha2.ResetText()
        Fecha2.Text = Today.ToShortDateString
        Fecha1.ResetText()
        Fecha1.Text = Today.ToShortDateString
        FlatCheckBox1.Checked = False
        TextBox9.Focus()
    End Sub
    ''' <summary>
    ''' Must run only once per form instance. Each call adds another Salir handler, and Escape would
    ''' then close the form repeatedly.
    ''' </summary>
    Private Sub Texto()
        Label17.Text = "Desde Sucursal"
        Label19.Text = "Hasta Sucursal"
        Label1.Text = "Desde Producto"
        Label3.Text = "Hasta Producto"
        Label30.Text = "Desde Fecha"
        Label41.Text = "Hasta Fecha"
        Label27.Text = "Desde Cuenta"
        Label29.Text = "Hasta Cuenta"

        FlatCheckBox1.Text = "Título en Todas las Páginas"

        cmdMostrar.Text = "&Mostrar"
        cmdLimpiar.Text = "&Limpiar"

        Tool1.SetToolTip(cmdMostrar, "Muestra el Informe en Formato de Impresion")
        Tool1.SetToolTip(cmdLimpiar, "Limpia la pantalla")


        AddHandler Me.KeyPress, AddressOf Salir
        ConfiguracionProduccion()
    End Sub

    ''' <summary>
    ''' Order matters. Captions and the Escape hook come first, then the blank state, then the
    ''' shared event wiring, and the saved window and colour settings last so nothing overrides
    ''' them.
    ''' </summary>
    Private Sub _Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Texto()
        Limpiar()
        Call Principal.AsignarEventos(Me)
        Configuraciones()
    End Sub

    ''' <summary>
    ''' Nothing is built or shown unless every from/to pair passes Validaciones.
    ''' </summary>
    Private Sub cmdMostrar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdMostrar.Click
        If Validaciones() Then
            ArmarCondicion()
            infInfFechaInventario()
        End If
    End Sub

    Private Sub cmdLimpiar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdLimpiar.Click
        Limpiar()
    End Sub

    ''' <summary>
    ''' Any character not found in Principal.stringCadena becomes 0 and is suppressed. Because that
    ''' test runs first, Enter and '*' act only if they are in that allowed set.
    ''' </summary>
    Private Sub TextBox9_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox9.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If InStr(Principal.stringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else
            ' Enter (13) moves to the upper branch bound.
            If KeyAscii = 13 Then
                TextBox10.Focus()
            End If
            ' '*' (42) opens the branch lookup. A Campo_clave_tablas of "0" means nothing was
            ' picked. Otherwise the key goes to Tag, the branch number to Text and the description
            ' to Label18. The '*' itself is then suppressed.
            If KeyAscii = 42 Then
                Call Buscar_Tabla("SUCURSAL", "DESSUCURSAL", "CODSUCURSAL", "NUMSUCURSAL", "Buscar Sucursal", "", "", "", "", "", "", "", "", "", "", "", "", "", 0, "100")
                If Campo_clave_tablas <> "0" Then
                    TextBox9.Tag = Campo_clave_tablas
                    TextBox9.Text = Campo_numero_tablas
                    Label18.Text = Campo_descripcion_tablas
                End If
                KeyAscii = 0
            End If
        End If
        ' Handled keeps a rejected or consumed character out of the text box.
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Same pattern as TextBox9 for the upper branch bound. Enter moves on to the first product
    ''' box, and the lookup result fills Label20.
    ''' </summary>
    Private Sub TextBox10_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox10.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If InStr(Principal.stringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else
            If KeyAscii = 13 Then
                TextBox1.Focus()
            End If
            If KeyAscii = 42 Then
                Call Buscar_Tabla("SUCURSAL", "DESSUCURSAL", "CODSUCURSAL", "NUMSUCURSAL", "Buscar Sucursal", "", "", "", "", "", "", "", "", "", "", "", "", "", 0, "100")
                If Campo_clave_tablas <> "0" Then
                    TextBox10.Tag = Campo_clave_tablas
                    TextBox10.Text = Campo_numero_tablas
                    Label20.Text = Campo_descripcion_tablas
                End If
                KeyAscii = 0
            End If
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Product lower bound. The '*' test sits outside the Else, but a disallowed '*' has already
    ''' become 0 there, so the behaviour matches the branch boxes.
    ''' </summary>
    Private Sub TextBox1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox1.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If InStr(Principal.stringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else
            If KeyAscii = 13 Then
                TextBox2.Focus()
            End If
        End If
        If KeyAscii = 42 Then
            ' The product lookup shows the original code and the entry date as extra columns. In
            ' SQL Server, CONVERT style 103 renders the date as dd/mm/yyyy.
            Call Buscar_Tabla("PRODUCTOS", "DESPRODUCTO", "CODPRODUCTO", "CODIGOBARRA", "Buscar Productos", "", "", "", "CODIGOORIGINAL", "Código Original", "CONVERT(VARCHAR, FECHAINGRESO, 103)", "Ingreso", "", "", "", "", "", "", 0, "100")
            If Campo_clave_tablas <> 0 Then
                TextBox1.Tag = Campo_clave_tablas
                TextBox1.Text = Campo_numero_tablas
                Label2.Text = Campo_descripcion_tablas
            End If
            KeyAscii = 0
        End If

        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Product upper bound. Enter continues to the first account box, and the lookup result fills
    ''' Label4.
    ''' </summary>
    Private Sub TextBox2_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox2.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If InStr(Principal.stringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else
            If KeyAscii = 13 Then
                TxtConta1.Focus()
            End If
        End If
        If KeyAscii = 42 Then
            Call Buscar_Tabla("PRODUCTOS", "DESPRODUCTO", "CODPRODUCTO", "CODIGOBARRA", "Buscar Productos", "", "", "", "CODIGOORIGINAL", "Código Original", "CONVERT(VARCHAR, FECHAINGRESO, 103)", "Ingreso", "", "", "", "", "", "", 0, "100")
            If Campo_clave_tablas <> 0 Then
                TextBox2.Tag = Campo_clave_tablas
                TextBox2.Text = Campo_numero_tablas
                Label4.Text = Campo_descripcion_tablas
            End If
            KeyAscii = 0
        End If

        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Last field in the Enter chain, so Enter jumps to the Mostrar button. '*' shows the date
    ''' box's own Mensaje text, not a lookup.
    ''' </summary>
    Private Sub Fecha2_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Fecha2.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If KeyAscii = 13 Then
            cmdMostrar.Focus()
        End If
        If KeyAscii = 42 Then
            Call Mensaje(Fecha2.Mensaje)
        End If
    End Sub

    ''' <summary>
    ''' Account lower bound. The lookup is passed the extra condition "ASENTABLE = 1 AND CODEMPRESA
    ''' =", which limits the list to postable accounts. SetText fills the box instead of assigning
    ''' Text.
    ''' </summary>
    Private Sub TxtConta1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtConta1.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If InStr(Principal.stringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else
            If KeyAscii = 13 Then
                TxtConta2.Focus()
            End If
            If KeyAscii = 42 Then
                Call Buscar_Tabla("PLANCUENTAS", "DESPLANCUENTA", "CODPLANCUENTA", "NUMPLANCUENTA", "Buscar Cuenta", "ASENTABLE = 1 AND CODEMPRESA =", "", "", "", "", "", "", "", "", "", "", "", "", 0, "100")
                If Campo_clave_tablas <> 0 Then
                    TxtConta1.Tag = Campo_clave_tablas
                    TxtConta1.SetText(Campo_numero_tablas)
                    Label26.Text = Campo_descripcion_tablas
                End If
                KeyAscii = 0
            End If
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub
    ''' <summary>
    ''' Account upper bound. Enter continues to the first date, and the lookup result fills Label28.
    ''' </summary>
    Private Sub TxtConta2_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtConta2.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If InStr(Principal.stringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else
            If KeyAscii = 13 Then
                Fecha1.Focus()
            End If
            If KeyAscii = 42 Then
                Call Buscar_Tabla("PLANCUENTAS", "DESPLANCUENTA", "CODPLANCUENTA", "NUMPLANCUENTA", "Buscar Cuenta", "ASENTABLE = 1 AND CODEMPRESA =", "", "", "", "", "", "", "", "", "", "", "", "", 0, "100")
                If Campo_clave_tablas <> 0 Then
                    TxtConta2.Tag = Campo_clave_tablas
                    TxtConta2.SetText(Campo_numero_tablas)
                    Label28.Text = Campo_descripcion_tablas
                End If
                KeyAscii = 0
            End If
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' The arrow keys walk a closed cycle: TextBox9, TextBox10, TextBox1, TextBox2, TxtConta1,
    ''' TxtConta2, Fecha1, Fecha2 and back to TextBox9. Up from the first field wraps to Fecha2.
    ''' </summary>
    Private Sub TextBox9_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox9.KeyDown
        Select Case e.KeyCode
            Case Is = Keys.Up
                Fecha2.Focus()
                e.Handled = True
            Case Is = Keys.Down
                TextBox10.Focus()
                e.Handled = True
        End Select
    End Sub
    ''' <summary>
    ''' Middle of the arrow cycle. Up goes back to TextBox9 and Down goes to the first product box.
    ''' </summary>
    Private Sub TextBox10_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox10.KeyDown
        Select Case e.KeyCode
            Case Is = Keys.Up
                TextBox9.Focus()
                e.Handled = True
            Case Is = Keys.Down
                TextBox1.Focus()
                e.Handled = True
        End Select
    End Sub
    Private Sub TextBox1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox1.KeyDown
        Select Case e.KeyCode
            Case Is = Keys.Up
                TextBox10.Focus()
                e.Handled = True
            Case Is = Keys.Down
                TextBox2.Focus()
                e.Handled = True
        End Select
    End Sub
    Private Sub TextBox2_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox2.KeyDown
        Select Case e.KeyCode
            Case Is = Keys.Up
                TextBox1.Focus()
                e.Handled = True
            Case Is = Keys.Down
                TxtConta1.Focus()
                e.Handled = True
        End Select
    End Sub
    ''' <summary>
    ''' Down from the last field wraps around to TextBox9, closing the arrow cycle.
    ''' </summary>
    Private Sub Fecha2_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Fecha2.KeyDown
        Select Case e.KeyCode
            Case Is = Keys.Up
                Fecha1.Focus()
                e.Handled = True
            Case Is = Keys.Down
                TextBox9.Focus()
                e.Handled = True
        End Select
    End Sub
    Private Sub TxtConta1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtConta1.KeyDown
        Select Case e.KeyCode
            Case Is = Keys.Up
                TextBox2.Focus()
                e.Handled = True
            Case Is = Keys.Down
                TxtConta2.Focus()
                e.Handled = True
        End Select
    End Sub
    Private Sub TxtConta2_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtConta2.KeyDown
        Select Case e.KeyCode
            Case Is = Keys.Up
                TxtConta1.Focus()
                e.Handled = True
            Case Is = Keys.Down
                Fecha1.Focus()
                e.Handled = True
        End Select
    End Sub
    ''' <summary>
    ''' When focus leaves a range box, funcion.descripcion_rango is given the box, its description
    ''' label, the code column, the table, the description column and the company code. Whatever
    ''' text it returns is passed to Mensaje.
    ''' </summary>
    Private Sub TextBox1_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox1.Validated
        Call Mensaje(funcion.descripcion_rango(TextBox1, Label2, "CODIGOBARRA", "PRODUCTOS", "DESPRODUCTO", EmpCodigo))
    End Sub

    Private Sub TextBox2_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox2.Validated
        Call Mensaje(funcion.descripcion_rango(TextBox2, Label4, "CODIGOBARRA", "PRODUCTOS", "DESPRODUCTO", EmpCodigo))
    End Sub

    Private Sub TextBox9_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox9.Validated
        Call Mensaje(funcion.descripcion_rango(TextBox9, Label18, "NUMSUCURSAL", "SUCURSAL", "DESSUCURSAL", EmpCodigo))
    End Sub

    Private Sub TextBox10_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox10.Validated
        Call Mensaje(funcion.descripcion_rango(TextBox10, Label20, "NUMSUCURSAL", "SUCURSAL", "DESSUCURSAL", EmpCodigo))
    End Sub

    ''' <summary>
    ''' An empty or invalid date falls back to today, so ArmarCondicion always finds a date for this
    ''' bound after the box has been left.
    ''' </summary>
    Private Sub Fecha2_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Fecha2.Validated
        Call Mensaje(Fecha2.Mensaje)
        If Fecha2.FechaCadena = "" Then
            Fecha2.Text = Today.ToShortDateString
        End If
    End Sub

    ''' <summary>
    ''' A typed account number is looked up among this company's postable accounts. A non-zero key
    ''' means it exists; the key is kept in Tag and the description is shown.
    ''' </summary>
    Private Sub TxtConta1_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtConta1.Validated
        Dim K As Long
        If (TxtConta1.Cuenta <> "") Then
            K = funcion.Validar_Tabla("CODPLANCUENTA", "PLANCUENTAS", "NUMPLANCUENTA", TxtConta1.Cuenta, EmpCodigo & "  and asentable = 1")
            If K <> 0 Then
                TxtConta1.Tag = K
                Label26.Text = funcion.Descripcion_Tabla("DESPLANCUENTA", "PLANCUENTAS", "CODPLANCUENTA", CStr(K), EmpCodigo)

            Else
                ' On an unknown account, the message is shown, the account and text are blanked,
                ' the Mask is reassigned to its own value, and focus returns so the user must
                ' correct it.
                Call Mensaje("La cuenta contable no existe, ingrese otra")
                TxtConta1.Cuenta = "0"
                TxtConta1.Text = ""
                TxtConta1.Mask = TxtConta1.Mask
                TxtConta1.Focus()
            End If
        Else
            ' An empty account clears both the key and the description, which leaves that bound
            ' open.
            TxtConta1.Tag = 0
            Label26.Text = ""
        End If
    End Sub

    ''' <summary>
    ''' Same check as TxtConta1_Validated, applied to the upper account bound and Label28.
    ''' </summary>
    Private Sub TxtConta2_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtConta2.Validated
        Dim K As Long
        If (TxtConta2.Cuenta <> "") Then
            K = funcion.Validar_Tabla("CODPLANCUENTA", "PLANCUENTAS", "NUMPLANCUENTA", TxtConta2.Cuenta, EmpCodigo & "  and asentable = 1")
            If K <> 0 Then
                TxtConta2.Tag = K
                Label28.Text = funcion.Descripcion_Tabla("DESPLANCUENTA", "PLANCUENTAS", "CODPLANCUENTA", CStr(K), EmpCodigo)

            Else
                Call Mensaje("La cuenta contable no existe, ingrese otra")
                TxtConta2.Cuenta = "0"
                TxtConta2.Text = ""
                TxtConta2.Mask = TxtConta2.Mask
                TxtConta2.Focus()
            End If
        Else
            TxtConta2.Tag = 0
            Label28.Text = ""
        End If
    End Sub

    ''' <summary>
    ''' Each pair is checked only when both bounds are filled; a single bound always passes. The
    ''' comparisons are between strings, not numbers. Example: from "9" and to "10" is rejected,
    ''' because "10" sorts before "9". Dates are not checked here.
    ''' </summary>
    Function Validaciones() As Boolean
        If TextBox9.Text.Length <> 0 And TextBox10.Text.Length <> 0 Then
            If TextBox10.Text < TextBox9.Text Then
                Call Mensaje("El Hasta no puede ser menor al desde. Favor Verifique....")
                TextBox9.Focus()
                Return False
            End If
        End If

        If TextBox1.Text.Length <> 0 And TextBox2.Text.Length <> 0 Then
            If TextBox2.Text < TextBox1.Text Then
                Call Mensaje("El Hasta no puede ser menor al desde. Favor Verifique....")
                TextBox2.Focus()
                Return False
            End If
        End If

        If TxtConta1.Text.Length <> 0 And TxtConta2.Text.Length <> 0 Then
            ' The account pair is tested by Text length but compared by Cuenta, the value
            ' ArmarCondicion actually uses.
            If TxtConta2.Cuenta < TxtConta1.Cuenta Then
                Call Mensaje("El Hasta no puede ser menor al desde. Favor Verifique....")
                TxtConta2.Focus()
                Return False
            End If
        End If

        Return True

    End Function

    ''' <summary>
    ''' Doubles every single quote so a value stays inside a SQL string literal. Example: O'Brien
    ''' becomes O''Brien.
    ''' </summary>
    Private Function SinComillas(ByVal valor As String) As String
        Return Replace(valor, "'", "''")
    End Function

    ''' <summary>
    ''' Each of the four fields gives one of three shapes: both bounds produce a closed range, only
    ''' the lower bound produces &gt;=, and only the upper bound produces &lt;=. A field with
    ''' neither bound adds nothing. Example: product "A1" with an empty upper bound yields "AND
    ''' P.CODIGOBARRA &gt;= 'A1'". Because every clause begins with AND, the fragment must be placed
    ''' after at least one existing predicate.
    ''' </summary>
    Private Sub ArmarCondicion()
        condicion = ""

        If TextBox1.Text.Length <> 0 And TextBox2.Text.Length <> 0 Then
            condicion = condicion & "AND P.CODIGOBARRA >= '" & SinComillas(TextBox1.Text) & "' AND P.CODIGOBARRA <= '" & SinComillas(TextBox2.Text) & "' "
        End If
        If TextBox1.Text.Length <> 0 And TextBox2.Text.Length = 0 Then
            condicion = condicion & "AND P.CODIGOBARRA >= '" & SinComillas(TextBox1.Text) & "'"
        End If
        If TextBox1.Text.Length = 0 And TextBox2.Text.Length <> 0 Then
            condicion = condicion & "AND P.CODIGOBARRA <= '" & SinComillas(TextBox2.Text) & "' "
        End If

        ' Accounts are filtered by the Cuenta values, not Text, and compared as strings on
        ' PL.NUMPLANCUENTA.
        If TxtConta1.Cuenta <> "" And TxtConta2.Cuenta <> "" Then
            condicion = condicion & "AND PL.NUMPLANCUENTA >= '" & SinComillas(TxtConta1.Cuenta) & "' AND PL.NUMPLANCUENTA <= '" & SinComillas(TxtConta2.Cuenta) & "' "
        End If
        If TxtConta1.Cuenta <> "" And TxtConta2.Cuenta = "" Then
            condicion = condicion & "AND PL.NUMPLANCUENTA >= '" & SinComillas(TxtConta1.Cuenta) & "'"
        End If
        If TxtConta1.Cuenta = "" And TxtConta2.Cuenta <> "" Then
            condicion = condicion & "AND PL.NUMPLANCUENTA <= '" & SinComillas(TxtConta2.Cuenta) & "' "
        End If

        If TextBox9.Text.Length <> 0 And TextBox10.Text.Length <> 0 Then
            condicion = condicion & "AND S.NUMSUCURSAL >= '" & SinComillas(TextBox9.Text) & "' AND S.NUMSUCURSAL <= '" & SinComillas(TextBox10.Text) & "' "
        End If
        If TextBox9.Text.Length <> 0 And TextBox10.Text.Length = 0 Then
            condicion = condicion & "AND S.NUMSUCURSAL >= '" & SinComillas(TextBox9.Text) & "'"
        End If
        If TextBox9.Text.Length = 0 And TextBox10.Text.Length <> 0 Then
            condicion = condicion & "AND S.NUMSUCURSAL <= '" & SinComillas(TextBox10.Text) & "' "
        End If

        ' Dates go in as FechaCadena strings cast to DATETIME on the server. After Limpiar or the
        ' Validated fallbacks, both bounds are usually set.
        If Fecha1.FechaCadena <> "" And Fecha2.FechaCadena <> "" Then
            condicion = condicion & "AND FECHA >= CAST('" & SinComillas(Fecha1.FechaCadena) & "' AS DATETIME) AND FECHA <= CAST('" & SinComillas(Fecha2.FechaCadena) & "' AS DATETIME) "
        End If
        If Fecha1.FechaCadena <> "" And Fecha2.FechaCadena = "" Then
            condicion = condicion & "AND FECHA >= CAST('" & SinComillas(Fecha1.FechaCadena) & "' AS DATETIME) "
        End If
        If Fecha1.FechaCadena = "" And Fecha2.FechaCadena <> "" Then
            condicion = condicion & "AND FECHA <= CAST('" & SinComillas(Fecha2.FechaCadena) & "' AS DATETIME) "
        End If

    End Sub
    ''' <summary>
    ''' Runs after ArmarCondicion, because it sends the condicion just built.
    ''' </summary>
    Private Sub infInfFechaInventario()
        Dim Pagina As Byte
        ' Pagina is 1 when the title should repeat on every page, otherwise 0.
        If FlatCheckBox1.Checked = True Then
            Pagina = 1
        Else
            Pagina = 0
        End If

        ' Ver and reporte get fresh instances on each click. The viewer is opened non-modally, so
        ' several reports can be open at once.
        Ver = New VerInformes
        reporte = New Reportes.InfFechaInventarioSucursal
        ' The data call receives the raw date strings, the six description labels, the filter, the
        ' title flag and two values from Principal.
        reporte.SetDataSource(informe.InfStockFechaInventario(Fecha1.FechaCadena, Fecha2.FechaCadena, Label18.Text, Label20.Text, Label2.Text, Label4.Text, Label26.Text, Label28.Text, condicion, Pagina, Principal.CODPOLLITO, Principal.CODPOLLO))
        Ver.MyCrystalReportViewer1.DisplayGroupTree = False
        Ver.MyCrystalReportViewer1.ReportSource = reporte
        Ver.WindowState = FormWindowState.Maximized
        Ver.Show()

    End Sub

    Private Sub Fecha2_TextChanged(sender As Object, e As EventArgs) Handles Fecha2.TextChanged

    End Sub

    Private Sub Fecha1_TextChanged(sender As Object, e As EventArgs) Handles Fecha1.TextChanged

    End Sub

    ''' <summary>
    ''' Same fallback as Fecha2: a blank or invalid lower date is replaced by today after its
    ''' Mensaje is shown.
    ''' </summary>
    Private Sub Fecha1_Validated(sender As Object, e As EventArgs) Handles Fecha1.Validated
        Call Mensaje(Fecha1.Mensaje)
        If Fecha1.FechaCadena = "" Then
            Fecha1.Text = Today.ToShortDateString
        End If
    End Sub
    ''' <summary>
    ''' Enter moves to the upper date, and '*' shows this box's Mensaje text.
    ''' </summary>
    Private Sub Fecha1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Fecha1.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If KeyAscii = 13 Then
            Fecha2.Focus()
        End If
        If KeyAscii = 42 Then
            Call Mensaje(Fecha1.Mensaje)
        End If
    End Sub
    ''' <summary>
    ''' Up returns to the last account box and Down goes to the upper date, keeping the arrow cycle
    ''' closed.
    ''' </summary>
    Private Sub Fecha1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Fecha1.KeyDown
        Select Case e.KeyCode
            Case Is = Keys.Up
                TxtConta2.Focus()
                e.Handled = True
            Case Is = Keys.Down
                Fecha2.Focus()
                e.Handled = True
        End Select
    End Sub

    Private Sub TextBox2_TextChanged(sender As Object, e As EventArgs) Handles TextBox2.TextChanged

    End Sub

    Private Sub TextBox19_TextChanged(sender As Object, e As EventArgs)

    End Sub

    Private Sub TextBox10_TextChanged(sender As Object, e As EventArgs) Handles TextBox10.TextChanged

    End Sub
End Class
End Namespace

' Collects a branch, expedition point, eight-digit timbrado number, number range, series, reason
' and voucher type, then asks for a Yes confirmation and hands the data to
' inutilizarDE.InutilizarRangoComprobante. If that call returns True, the form is cleared. Branch
' and voucher type are resolved by lookups, either with the '*' key or in their Validated
' handlers. Each lookup stores the internal code in the text box's Tag and the description in a
' label, and Inutilizar reads both. Window state and the two gradient colours are loaded from
' ElriVo.xml on Load and written back on Closing, with color1/color2 carrying the chosen colour
' names between ColorChanged and _Closing. Enter and the arrow keys move focus along a fixed field
' order.
Imports System.ComponentModel
Imports System.Xml
Imports System.IO
Imports System.Drawing.Drawing2D

Namespace Stock
Partial Public Class InutilizacionRangoComprobante

    Private ZalroRex As New ZalroRex.Cobranzas
    Private SentInutilizacion As New SentInutilizacion.Inutilizacion
    ''' <summary>
    ''' Performs the range request; Inutilizar awaits its InutilizarRangoComprobante and treats a
    ''' True result as approval.
    ''' </summary>
    Dim inutilizarDE As New FacturacionElectronica.InutilizacionRangoComprobanteDE
    ''' <summary>
    ''' Filled just before each request from the CODCOMPROBANTESET column of TIPOCOMPROBANTE for the
    ''' voucher type held in txtTipoComprobante.Tag.
    ''' </summary>
    Dim codComprobanteSET As Integer

    Private codSucursal As Long
    Private dtDetalle As New DataTable("DETALLE")
    ''' <summary>
    ''' Colour names are set only in ColorChanged and written to the configuration file by _Closing.
    ''' </summary>
    Dim color1 As String
    Dim color2 As String

    Private dr As SqlClient.SqlDataReader

    ''' <summary>
    ''' Refresh repaints the gradient with the new colours. Keeping Color.Name strings lets _Closing
    ''' store names that Configuraciones later turns back into colours with Color.FromName.
    ''' </summary>
    Private Sub ColorChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TopLeftColor.ColorChanged, BottomRightColor.ColorChanged
        Me.Refresh()
        color1 = TopLeftColor.Color.Name.ToString
        color2 = BottomRightColor.Color.Name.ToString
    End Sub
    ''' <summary>
    ''' Paints the whole client area with a diagonal gradient from TopLeftColor to BottomRightColor
    ''' instead of the default background. The empty Catch means a brush that cannot be built, for
    ''' example on a zero-size client area, leaves the background unpainted instead of raising.
    ''' Finally disposes the brush on both paths.
    ''' </summary>
    Protected Overrides Sub OnPaintBackground(ByVal e As PaintEventArgs)
        Dim TheBrush As Brush = Nothing
        Try
            TheBrush = New LinearGradientBrush(Me.ClientRectangle, TopLeftColor.Color, BottomRightColor.Color, LinearGradientMode.ForwardDiagonal)
            e.Graphics.FillRectangle(TheBrush, Me.ClientRectangle)
        Catch
        Finally
            If TheBrush IsNot Nothing Then TheBrush.Dispose()
        End Try

    End Sub
    ''' <summary>
    ''' The gradient is sized to the client rectangle, so a resize must repaint the form.
    ''' </summary>
    Private Sub _Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Resize
        Me.Refresh()
    End Sub
    ''' <summary>
    ''' Tag 0 is the "nothing selected" value that the Validated handlers also assign to an empty
    ''' branch or voucher type.
    ''' </summary>
    Private Sub Limpiar()
        txtSucursal.Tag = 0
        txtSucursal.Text = ""
        txtPuntoExpedicion.Text = ""
        txtNroTimbrado.Text = ""
        txtDesdeRango.Text = ""
        txtHastaRango.Text = ""
        txtSerie.Text = ""
        txtMotivo.Text = ""
        txtTipoComprobante.Tag = 0
        txtTipoComprobante.Text = ""
        lblSucursal.Text = ""
        lblTipoComprobante.Text = ""
        txtSucursal.Focus()
    End Sub
    ''' <summary>
    ''' Reads ElriVo.xml from the folder of the executing assembly. The file and its
    ''' configuration/Usuario element must exist, or Load or the For Each throws. The key equal to
    ''' the form name gives the window state ("1" means maximized, anything else normal). The keys
    ''' with "Color1" and "Color2" appended give colour names for Color.FromName.
    ''' </summary>
    Private Sub Configuraciones()
        'es como declarar una variable, la carga o crea
        Dim Asm As System.Reflection.Assembly = Reflection.Assembly.GetExecutingAssembly()
        'luego sacro la direccion del asm
        Dim AsmPath As String = Asm.Location
        Dim AsmDir As String = AsmPath
        'y me quedo com el directorio 
        AsmDir = Path.GetDirectoryName(AsmPath)

        'y tmb el archivo 
        Dim CfgFile As New FileInfo(AsmDir + "\ElriVo.xml")

        Dim doc = New XmlDocument
        doc.Load(CfgFile.FullName)
        Dim node As XmlNode
        ' doc("configuration")("Usuario") returns the first child element with each name, and the
        ' loop walks its children. Only "add" elements are examined, and each one needs both a key
        ' and a value attribute.
        For Each node In doc("configuration")("Usuario")

            If node.Name = "add" Then
                If node.Attributes.GetNamedItem("key").Value = Me.Name.ToString Then
                    If node.Attributes.GetNamedItem("value").Value = "1" Then
                        Me.WindowState = FormWindowState.Maximized
                    Else
                        Me.WindowState = FormWindowState.Normal
                    End If
                End If
                If node.Attributes.GetNamedItem("key").Value = Me.Name.ToString + "Color1" Then
                    TopLeftColor.Color = Color.FromName(node.Attributes.GetNamedItem("value").Value.ToString)
                End If
                If node.Attributes.GetNamedItem("key").Value = Me.Name.ToString + "Color2" Then
                    BottomRightColor.Color = Color.FromName(node.Attributes.GetNamedItem("value").Value.ToString)
                End If
            End If
        Next
    End Sub

    ''' <summary>
    ''' Mirrors Configuraciones. It rewrites the value attribute of add entries that already exist
    ''' and then saves over the same file. Keys missing from the file are never created. Maximized
    ''' is stored as "1" and any other state as "0".
    ''' </summary>
    Private Sub _Closing(ByVal sender As System.Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles Me.Closing

        Dim Asm As System.Reflection.Assembly = System.Reflection.Assembly.GetExecutingAssembly()

        'luego sacro la direccion del asm
        Dim AsmPath As String = Asm.Location
        Dim AsmDir As String = AsmPath

        'y me quedo com el directorio 
        AsmDir = System.IO.Path.GetDirectoryName(AsmPath)

        'y tmb el archivo 
        Dim CfgFile As New System.IO.FileInfo(AsmDir + "\ElriVo.xml")

        Dim doc As New XmlDocument

        doc.Load(CfgFile.FullName)

        Dim node As XmlNode

        For Each node In doc("configuration")("Usuario")

            If node.Name = "add" Then
                If node.Attributes.GetNamedItem("key").Value = Me.Name.ToString Then
                    If Me.WindowState = FormWindowState.Maximized Then
                        node.Attributes.GetNamedItem("value").Value = "1"
                    Else
                        node.Attributes.GetNamedItem("value").Value = "0"
                    End If
                End If
                If node.Attributes.GetNamedItem("key").Value = Me.Name.ToString + "Color1" Then
                    node.Attributes.GetNamedItem("value").Value = color1
                End If
                If node.Attributes.GetNamedItem("key").Value = Me.Name.ToString + "Color2" Then
                    node.Attributes.GetNamedItem("value").Value = color2
                End If
            End If
        Next

        ' Writes back to the file that was loaded, so a missing or read-only ElriVo.xml makes
        ' closing throw.
        doc.Save(CfgFile.FullName)

    End Sub
    ''' <summary>
    ''' All checks and the confirmation happen inside Inutilizar, so the button does nothing else.
    ''' </summary>
    Private Sub cmdInutilizar_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdInutilizar.Click
        Inutilizar()
    End Sub
    ''' <summary>
    ''' Attached to the form's KeyPress in the Load handler. Escape (27) closes the form, which then
    ''' runs _Closing and saves the settings.
    ''' </summary>
    Private Sub Salir(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        Dim ascci As Short
        ascci = Asc(e.KeyChar)
        If ascci = 27 Then
            Me.Close()
        End If
    End Sub
    Private Sub cmdLimpiar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdLimpiar.Click
        Limpiar()
    End Sub
    ''' <summary>
    ''' Enter (13) moves to the next field. '*' (42) opens the branch search, and e.Handled keeps
    ''' the asterisk out of the box. A character with code 0 is also swallowed.
    ''' </summary>
    Private Sub txtSucursal_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtSucursal.KeyPress
        Dim ascci As Short

        ascci = Asc(e.KeyChar)
        If ascci = 13 Then
            txtPuntoExpedicion.Focus()
        End If

        If ascci = 42 Then
            Call Buscar_Tabla("SUCURSAL", "DESSUCURSAL", "CODSUCURSAL", "NUMSUCURSAL", "Buscar Sucursal", "", "", "", "NUMESTABLECIMIENTO", "Nro de Establecimiento", "", "", "", "", "", "", "")
            ' After the search, Campo_clave_tablas "0" means nothing was picked, so the current
            ' values are kept. Otherwise the key goes to Tag and Campo1_clave becomes the visible
            ' number.
            If Campo_clave_tablas <> "0" Then
                txtSucursal.Tag = Campo_clave_tablas
                txtSucursal.Text = Campo1_clave
                lblSucursal.Text = Campo_descripcion_tablas
            End If
            e.Handled = True
        End If

        If (ascci = 0) Then
            e.Handled = True
        End If
    End Sub
    ''' <summary>
    ''' Up wraps to txtTipoComprobante, the last field, so arrow navigation forms a loop. The order
    ''' is Sucursal, PuntoExpedicion, NroTimbrado, DesdeRango, HastaRango, Serie, Motivo,
    ''' TipoComprobante, then the Inutilizar button.
    ''' </summary>
    Private Sub txtSucursal_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtSucursal.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                txtTipoComprobante.Focus()
            Case Keys.Down
                txtPuntoExpedicion.Focus()
        End Select
    End Sub
    Private Sub txtPuntoExpedicion_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtPuntoExpedicion.KeyPress
        Dim ascci As Short

        ascci = Asc(e.KeyChar)
        If ascci = 13 Then
            txtNroTimbrado.Focus()
        End If

        If (ascci = 0) Then
            e.Handled = True
        End If
    End Sub
    Private Sub txtPuntoExpedicion_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtPuntoExpedicion.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                txtSucursal.Focus()
            Case Keys.Down
                txtNroTimbrado.Focus()
        End Select
    End Sub
    Private Sub txtNroTimbrado_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtNroTimbrado.KeyPress
        Dim ascci As Short

        ascci = Asc(e.KeyChar)
        If ascci = 13 Then
            txtDesdeRango.Focus()
        End If

        If (ascci = 0) Then
            e.Handled = True
        End If
    End Sub
    Private Sub txtNroTimbrado_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtNroTimbrado.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                txtPuntoExpedicion.Focus()
            Case Keys.Down
                txtDesdeRango.Focus()
        End Select
    End Sub
    Private Sub txtDesdeRango_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtDesdeRango.KeyPress
        Dim ascci As Short

        ascci = Asc(e.KeyChar)
        If ascci = 13 Then
            txtHastaRango.Focus()
        End If

        If (ascci = 0) Then
            e.Handled = True
        End If
    End Sub
    Private Sub txtDesdeRango_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtDesdeRango.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                txtNroTimbrado.Focus()
            Case Keys.Down
                txtHastaRango.Focus()
        End Select
    End Sub
    Private Sub txtHastaRango_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtHastaRango.KeyPress
        Dim ascci As Short

        ascci = Asc(e.KeyChar)
        If ascci = 13 Then
            txtSerie.Focus()
        End If

        If (ascci = 0) Then
            e.Handled = True
        End If
    End Sub
    Private Sub txtHastaRango_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtHastaRango.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                txtDesdeRango.Focus()
            Case Keys.Down
                txtSerie.Focus()
        End Select
    End Sub
    Private Sub txtSerie_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtSerie.KeyPress
        Dim ascci As Short

        ascci = Asc(e.KeyChar)
        If ascci = 13 Then
            txtMotivo.Focus()
        End If

        If (ascci = 0) Then
            e.Handled = True
        End If
    End Sub
    Private Sub txtSerie_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtSerie.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                txtHastaRango.Focus()
            Case Keys.Down
                txtMotivo.Focus()
        End Select
    End Sub
    Private Sub txtMotivo_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtMotivo.KeyPress
        Dim ascci As Short

        ascci = Asc(e.KeyChar)
        If ascci = 13 Then
            txtTipoComprobante.Focus()
        End If

        If (ascci = 0) Then
            e.Handled = True
        End If
    End Sub
    Private Sub txtMotivo_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtMotivo.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                txtSerie.Focus()
            Case Keys.Down
                txtTipoComprobante.Focus()
        End Select
    End Sub
    Private Sub txtTipoComprobante_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtTipoComprobante.KeyPress
        Dim ascci As Short

        ascci = Asc(e.KeyChar)

        If ascci = 13 Then
            cmdInutilizar.Focus()
        End If

        If ascci = 42 Then
            ' The filter text passes ELECTRONICO = 1 followed by a CODEMPRESA condition to the
            ' search. Unlike the branch search, the text box receives Campo_numero_tablas.
            Buscar_Tabla("TIPOCOMPROBANTE", "DESCOMPROBANTE", "CODCOMPROBANTE", "NUMTIPOCOMPRO", "Buscar Tipo de Comprobante", "ELECTRONICO = " & 1 & " AND CODEMPRESA = ", "", "", "", "", "", "", "", "", "", "", "")
            If Campo_clave_tablas <> "0" Then
                txtTipoComprobante.Tag = Campo_clave_tablas
                txtTipoComprobante.Text = Campo_numero_tablas
                lblTipoComprobante.Text = Campo_descripcion_tablas
            End If
            e.Handled = True
        End If
        If (ascci = 0) Then
            e.Handled = True
        End If
    End Sub
    ''' <summary>
    ''' AsignarEventos runs first and Limpiar clears the fields. Configuraciones then applies the
    ''' saved window state and colours, and the Escape handler is attached last.
    ''' </summary>
    Private Sub InutilizacionRangoComprobante_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Call AsignarEventos(Me)
        Limpiar()
        Configuraciones()
        txtSucursal.Focus()
        AddHandler Me.KeyPress, AddressOf Salir
    End Sub
    Private Sub txtTipoComprobante_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtTipoComprobante.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                txtMotivo.Focus()
            Case Keys.Down
                cmdInutilizar.Focus()
        End Select
    End Sub
    ''' <summary>
    ''' Val reads the leading number of each box, and the difference must not exceed 999. With Desde
    ''' 1 and Hasta 1000 the difference is 999, a range of 1000 numbers, and is accepted. With Hasta
    ''' 1001 the difference is 1000, so both boxes are cleared. Inutilizar only checks that the
    ''' boxes are non-empty, so this handler is where the range limits apply.
    ''' </summary>
    Private Sub txtHastaRango_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtHastaRango.Validated
        If Not txtHastaRango.Text = "" Then
            If Val(txtHastaRango.Text) - Val(txtDesdeRango.Text) > 999 Then
                Mensaje("No puede inutilizar más de 1000 números de comprobantes a la vez!")
                txtDesdeRango.Text = ""
                txtHastaRango.Text = ""
                txtDesdeRango.Focus()
            End If
            ' This runs after the size check too. When that check has already cleared both boxes,
            ' Val gives 0 for each and this branch is skipped. Example: Desde 50 and Hasta 40
            ' clears only Hasta.
            If Val(txtHastaRango.Text) < Val(txtDesdeRango.Text) Then
                Mensaje("El Hasta no puede ser menor al Desde")
                txtHastaRango.Text = ""
                txtHastaRango.Focus()
            End If

        End If
    End Sub
    ''' <summary>
    ''' Descripcion_Tabla looks the typed number up in NUMTIPOCOMPRO, and a result of "0" is taken
    ''' as not found. Only a found type gets its CODCOMPROBANTE into Tag.
    ''' </summary>
    Private Sub txtTipoComprobante_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtTipoComprobante.Validated
        If Not txtTipoComprobante.Text.Trim = "" Then
            lblTipoComprobante.Text = funcion.Descripcion_Tabla("DESCOMPROBANTE", "TIPOCOMPROBANTE", "NUMTIPOCOMPRO", txtTipoComprobante.Text.Trim, EmpCodigo)
            If lblTipoComprobante.Text = "0" Then
                Call Mensaje("Verifique el tipo de comprobante")
                txtTipoComprobante.Text = ""
                lblTipoComprobante.Text = ""
                txtTipoComprobante.Focus()
            Else
                txtTipoComprobante.Tag = funcion.Validar_Tabla("CODCOMPROBANTE", "TIPOCOMPROBANTE", "NUMTIPOCOMPRO", txtTipoComprobante.Text.Trim, EmpCodigo)
            End If
        Else
            lblTipoComprobante.Text = ""
            txtTipoComprobante.Tag = 0
        End If
    End Sub
    ''' <summary>
    ''' The lookup is by NUMESTABLECIMIENTO. Unlike the voucher-type handler, Tag is assigned from
    ''' Validar_Tabla after the check, whether or not the branch was found.
    ''' </summary>
    Private Sub txtSucursal_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtSucursal.Validated
        If Not txtSucursal.Text.Trim = "" Then
            lblSucursal.Text = funcion.Descripcion_Tabla("DESSUCURSAL", "SUCURSAL", "NUMESTABLECIMIENTO", txtSucursal.Text.Trim, EmpCodigo)
            If lblSucursal.Text = "0" Then
                Call Mensaje("Verifique la sucursal")
                txtSucursal.Text = ""
                lblSucursal.Text = ""
                txtSucursal.Focus()
            End If
            txtSucursal.Tag = funcion.Validar_Tabla("CODSUCURSAL", "SUCURSAL", "NUMESTABLECIMIENTO", txtSucursal.Text.Trim, EmpCodigo)
        Else
            lblSucursal.Text = ""
            txtSucursal.Tag = 0
        End If
    End Sub
    ''' <summary>
    ''' Checks the required fields in form order. Each failed check shows a message, focuses the
    ''' offending box and stops before any confirmation or request.
    ''' </summary>
    Private Async Sub Inutilizar()
        If txtSucursal.Text.Trim = "" Then
            Mensaje("Ingrese una sucursal")
            txtSucursal.Focus()
            Exit Sub
        End If
        If txtPuntoExpedicion.Text.Trim = "" Then
            Mensaje("Ingrese un punto de expedición")
            txtPuntoExpedicion.Focus()
            Exit Sub
        End If
        If txtNroTimbrado.Text.Trim = "" Then
            Mensaje("Ingrese un número de timbrado")
            txtNroTimbrado.Focus()
            Exit Sub
        End If
        ' Length is taken on the untrimmed text, so the box must hold exactly 8 characters, spaces
        ' included.
        If txtNroTimbrado.Text.Length <> 8 Then
            Mensaje("El número de timbrado debe contener 8 dígitos")
            txtNroTimbrado.Focus()
            Exit Sub
        End If
        If txtDesdeRango.Text.Trim = "" Then
            Mensaje("Ingrese un rango Desde")
            txtDesdeRango.Focus()
            Exit Sub
        End If
        If txtHastaRango.Text.Trim = "" Then
            Mensaje("Ingrese un rango Hasta")
            txtHastaRango.Focus()
            Exit Sub
        End If
        If txtMotivo.Text.Trim = "" Then
            Mensaje("Ingrese un motivo")
            txtMotivo.Focus()
            Exit Sub
        End If
        ' Also measured on untrimmed text, after the trimmed text was found non-empty.
        If txtMotivo.Text.Length < 5 Then
            Mensaje("El motivo debe contener al menos 5 carácteres")
            txtMotivo.Focus()
            Exit Sub
        End If
        If txtTipoComprobante.Text.Trim = "" Then
            Mensaje("Ingrese un tipo de comprobante")
            txtTipoComprobante.Focus()
            Exit Sub
        End If
        ' An empty label means the typed voucher type was never resolved by its Validated handler
        ' or a lookup, so Tag cannot be trusted for the request.
        If lblTipoComprobante.Text = "" Then
            Mensaje("Verifique el tipo de comprobante")
            txtTipoComprobante.Text = ""
            txtTipoComprobante.Focus()
            Exit Sub
        End If

        Dim f As New frmMensaje
        f.lblMensaje.Text = "Desea inutilizar este rango?"
        f.ShowDialog()
        If f.DialogResult = DialogResult.Yes Then
            ' Uses the internal code from Tag, not the typed number, to fetch the
            ' CODCOMPROBANTESET value sent with the request.
            codComprobanteSET = funcion.Validar_Tabla("CODCOMPROBANTESET", "TIPOCOMPROBANTE", "CODCOMPROBANTE", txtTipoComprobante.Tag, EmpCodigo)
            ' Await keeps the form responsive while the request runs. The timbrado goes as an
            ' Integer through CInt(Val(...)), the range, series and reason as trimmed strings, and
            ' the branch and voucher codes as their Tag values.
            Dim rta As Boolean = Await inutilizarDE.InutilizarRangoComprobante(txtSucursal.Text.Trim, txtSucursal.Tag,
                                                                       CInt(Val(txtNroTimbrado.Text.Trim)), txtPuntoExpedicion.Text.Trim,
                                                                       txtDesdeRango.Text.Trim, txtHastaRango.Text.Trim, txtSerie.Text.Trim, txtMotivo.Text.Trim,
                                                                       codComprobanteSET, txtTipoComprobante.Tag, EmpCodigo, UsuCodigo)
            ' A True result shows the approval message and clears the form. On False the input is
            ' kept so it can be sent again, and the method exits without moving focus.
            If rta = True Then
                MsgBox("La inutilización del rango de comprobante fue aprobada por la SET", vbInformation)
                Limpiar()
            Else
                f.Dispose()
                Exit Sub
            End If
        End If
        ' Reached after a successful request or when the user did not answer Yes.
        f.Dispose()
        txtSucursal.Focus()
    End Sub

End Class
End Namespace

' Closes a partial inventory for the branch held in TextBox2.Tag on the date typed in TextBox4,
' together with the FAMILIA, LINEA and RUBRO codes stored in the Tags of TextBox7 to TextBox12.
' Each of those fields fills its Tag on Validated and opens a lookup dialog on '*', while Enter
' and the arrow keys move focus along a fixed chain of fields. cmdCierre_Click looks up the
' voucher type, the entry and exit concepts, the company currencies and their latest exchange
' rates, calls oInventario, and turns the returned code 0, 1 or 2 into a popup message. Window
' state and gradient colours are read from the XML settings file beside the executable on Load and
' written back to it on Closing. Option Compare Text makes string comparisons here ignore case,
' including the XML node names, the keys and the "0" checks.
Option Compare Text

Imports System.Drawing.Drawing2D
Imports System.Windows.Forms
Imports System
Imports System.Drawing
Imports System.ComponentModel

Imports System.Reflection
Imports System.Xml
Imports System.IO


Namespace stock
''' <summary>
''' Closes a partial inventory for a branch on a chosen date, posting adjustment entries at the
''' latest exchange rates. Window state and colours are saved per user in ElriVo.xml.
''' </summary>
Partial Public Class CierreInventarioParcialConAjustes
    ''' <summary>
    ''' Shared helper for table lookups, descriptions and colour splitting, used by the Load,
    ''' validation and close handlers.
    ''' </summary>
    Dim sentFuncion As New Funcion.Funcion
    ''' <summary>
    ''' Runs the inventory close itself and returns 0 for success, 1 for failure or 2 when there are
    ''' no records to close.
    ''' </summary>
    Dim oInventario As New SentInventario.Inventario
    Dim DesdeDiario, HastaDiario As Long

    ''' <summary>
    ''' Colour names that the Closing handler writes to the settings file. Only ColorChanged assigns
    ''' them.
    ''' </summary>
    Dim Color1, Color2 As String

    Sub Mensaje(ByVal mensaje_a_desplegar As String)
        ' A message of "0" means there is nothing to show, so validation helpers can pass their
        ' result straight to this method and no popup appears.
        If Not mensaje_a_desplegar = "0" Then
            WinPopup1.WinPopupAutoShow = True
            WinPopup1.WinPopupTitulo = "ElriVo"
            WinPopup1.WinPopupMensaje = mensaje_a_desplegar
            WinPopup1.WinPopupGosthSpeed = 25
            WinPopup1.WinPopupGosth = True
            WinPopup1.WinPopupAutoHide = True
        End If
    End Sub

    ''' <summary>
    ''' Refresh repaints the form so that OnPaintBackground draws the gradient with the new colour.
    ''' The colour names are stored so the Closing handler can save them.
    ''' </summary>
    Private Sub ColorChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TopLeftColor.ColorChanged, BottomRightColor.ColorChanged
        Me.Refresh()
        Color1 = TopLeftColor.Color.Name.ToString
        Color2 = BottomRightColor.Color.Name.ToString
    End Sub


    Protected Overrides Sub OnPaintBackground(ByVal e As System.Windows.Forms.PaintEventArgs)
        Dim brush As Brush = Nothing
        ' LinearGradientBrush throws when the client rectangle has zero width or height, for
        ' example while the form is minimized. The empty Catch skips that paint, and Finally still
        ' releases the brush.
        Try
            brush = New Drawing2D.LinearGradientBrush(Me.ClientRectangle, TopLeftColor.Color, BottomRightColor.Color, System.Drawing.Drawing2D.LinearGradientMode.ForwardDiagonal)
            e.Graphics.FillRectangle(brush, Me.ClientRectangle)
        Catch
        Finally
            If Not brush Is Nothing Then
                brush.Dispose()
            End If
        End Try
    End Sub
    Private Sub AsignarEventos(ByVal elControl As Control)
        Dim sentFuncion As New Funcion.Funcion
        ' Each font size is the configured TAMANO value plus a quarter point, so a configured size
        ' of 8 becomes 8.25.
        Dim Tam1, Tam2, Tam3, Tam4 As Single
        Tam1 = TAMANO1 + 0.25
        Tam2 = TAMANO2 + 0.25
        Tam3 = TAMANO3 + 0.25
        Tam4 = TAMANO4 + 0.25
        ' The loop visits only the direct children of elControl. Controls nested inside a
        ' container on the form get neither the Escape handler nor the font and colour below.
        For Each ctl As Control In elControl.Controls
            ' Lets Escape close the form from any control this loop reaches.
            AddHandler ctl.KeyPress, AddressOf Salir

            ' Controls are matched by their exact runtime type name, so a subclass with a
            ' different name gets none of these styles. Each CONCOLOR value is split into red,
            ' green and blue by sentFuncion. The CType to Byte raises an overflow error for any
            ' component outside 0 to 255.
            If ctl.GetType().Name = "TextBox" Or ctl.GetType().Name = "RadioButton" Or ctl.GetType().Name = "TxtConta" Or ctl.GetType().Name = "ComboBox" Or ctl.GetType().Name = "TxtMoneda" Then
                ctl.Font = New Font("Microsoft Sans Serif", Tam1, FontStyle.Regular, GraphicsUnit.Point, CType(0, Byte))
                ctl.ForeColor = System.Drawing.Color.FromArgb(CType(CType(sentFuncion.ColorRed(CONCOLOR1), Byte), Integer), CType(CType(sentFuncion.ColorGreen(CONCOLOR1), Byte), Integer), CType(CType(sentFuncion.ColorBlue(CONCOLOR1), Byte), Integer))
            End If
            If ctl.GetType().Name = "Label" Or ctl.GetType().Name = "GroupBox" Then
                ctl.Font = New Font("Microsoft Sans Serif", Tam2, FontStyle.Regular, GraphicsUnit.Point, CType(0, Byte))
                ctl.ForeColor = System.Drawing.Color.FromArgb(CType(CType(sentFuncion.ColorRed(CONCOLOR2), Byte), Integer), CType(CType(sentFuncion.ColorGreen(CONCOLOR2), Byte), Integer), CType(CType(sentFuncion.ColorBlue(CONCOLOR2), Byte), Integer))
            End If
            If ctl.GetType().Name = "CheckBox" Then
                ctl.Font = New Font("Microsoft Sans Serif", Tam1, FontStyle.Regular, GraphicsUnit.Point, CType(0, Byte))
                ctl.ForeColor = System.Drawing.Color.FromArgb(CType(CType(sentFuncion.ColorRed(CONCOLOR4), Byte), Integer), CType(CType(sentFuncion.ColorGreen(CONCOLOR4), Byte), Integer), CType(CType(sentFuncion.ColorBlue(CONCOLOR4), Byte), Integer))
            End If

            If ctl.GetType().Name = "Button" Then
                ctl.Font = New Font("Microsoft Sans Serif", Tam3, FontStyle.Regular, GraphicsUnit.Point, CType(0, Byte))
                ctl.ForeColor = System.Drawing.Color.FromArgb(CType(CType(sentFuncion.ColorRed(CONCOLOR3), Byte), Integer), CType(CType(sentFuncion.ColorGreen(CONCOLOR3), Byte), Integer), CType(CType(sentFuncion.ColorBlue(CONCOLOR3), Byte), Integer))
            End If
        Next
    End Sub
    ''' <summary>
    ''' Reads ElriVo.xml from the folder of the executing assembly. The file must exist and contain
    ''' configuration/Usuario, or loading the form raises. Keys that are missing leave the designer
    ''' defaults in place.
    ''' </summary>
    Public Sub Configuraciones()
        Dim oAssembly As Assembly = System.Reflection.Assembly.GetExecutingAssembly
        Dim execPath As String = oAssembly.Location
        Dim AppPath As String
        AppPath = String.Copy(execPath)
        AppPath = Path.GetDirectoryName(execPath)
        Dim fi As New System.IO.FileInfo(AppPath + "\ElriVo.xml")
        '
        Dim xmlDoc As New System.Xml.XmlDocument
        xmlDoc.Load(fi.FullName)
        Dim xn As System.Xml.XmlNode
        ' Only "add" nodes under configuration/Usuario are read. Each node is checked against all
        ' three keys, so if a key appears twice the later node wins.
        For Each xn In xmlDoc("configuration")("Usuario")
            If xn.Name = "add" Then
                If xn.Attributes.GetNamedItem("key").Value = "CierreInventarioGeneral" Then
                    ' Only "1" maximizes the window. Any other value, such as "0" or an empty
                    ' string, restores the normal state.
                    If xn.Attributes.GetNamedItem("value").Value = "1" Then
                        Me.WindowState = FormWindowState.Maximized
                    Else
                        Me.WindowState = FormWindowState.Normal
                    End If
                End If
                If xn.Attributes.GetNamedItem("key").Value = "CierreInventarioGeneralColor1" Then
                    ' Color.FromName rebuilds the colour from the name that ColorChanged saved
                    ' through Color.Name.
                    Me.TopLeftColor.Color = Color.FromName(xn.Attributes.GetNamedItem("value").Value.ToString)
                End If
                If xn.Attributes.GetNamedItem("key").Value = "CierreInventarioGeneralColor2" Then
                    Me.BottomRightColor.Color = Color.FromName(xn.Attributes.GetNamedItem("value").Value.ToString)
                End If
            End If
        Next

    End Sub

    Private Sub CierreInventarioParcialConAjustes_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Limpiar runs first so that the defaults it sets are in place before the saved settings
        ' and the shared styles are applied. AsignarEventos runs after it, so for any of
        ' GroupBox1, Label1 or Label2 that are direct children of the form, the shared font and
        ' colour replace the bold navy that Limpiar set.
        Limpiar()
        Configuraciones()
        AsignarEventos(Me)
        ' The branch code is kept in Tag and sent to the close, while Text shows the branch number
        ' and Label5 shows its description.
        TextBox2.Tag = SucCodigo
        TextBox2.Text = sentFuncion.Descripcion_Tabla("NUMSUCURSAL", "SUCURSAL", "CODSUCURSAL", SucCodigo, EmpCodigo, True)
        Label5.Text = sentFuncion.Descripcion_Tabla("DESSUCURSAL", "SUCURSAL", "CODSUCURSAL", SucCodigo, EmpCodigo, True)
        ' Sets the closing date to today by default. The user can type another date or press '*'
        ' to load today again.
        TextBox4.Text = funFecha()
        CheckBox1.Text = "Incluye Pendientes de Entrega"
        cmdCierre.Focus()
    End Sub
    Private Sub CierreInventarioParcialConAjustes_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles MyBase.Closing
        Dim oAssembly As Assembly = System.Reflection.Assembly.GetExecutingAssembly
        Dim execPath As String = oAssembly.Location
        Dim AppPath As String
        AppPath = String.Copy(execPath)
        AppPath = Path.GetDirectoryName(execPath)
        Dim fi As New System.IO.FileInfo(AppPath + "\ElriVo.xml")
        Dim xmlDoc As New System.Xml.XmlDocument
        xmlDoc.Load(fi.FullName)

        Dim xn As System.Xml.XmlNode
        ' Only existing "add" nodes are updated. A key missing from the file is not added, so that
        ' setting is not saved.
        For Each xn In xmlDoc("configuration")("Usuario")
            If xn.Name = "add" Then
                If xn.Attributes.GetNamedItem("key").Value = "CierreInventarioGeneral" Then
                    If Me.WindowState = FormWindowState.Maximized Then
                        xn.Attributes.GetNamedItem("value").Value = "1"
                    Else
                        xn.Attributes.GetNamedItem("value").Value = "0"
                    End If
                End If
                If xn.Attributes.GetNamedItem("key").Value = "CierreInventarioGeneralColor1" Then
                    ' Color1 and Color2 hold values only after ColorChanged has run during this
                    ' session.
                    xn.Attributes.GetNamedItem("value").Value = Color1
                End If
                If xn.Attributes.GetNamedItem("key").Value = "CierreInventarioGeneralColor2" Then
                    xn.Attributes.GetNamedItem("value").Value = Color2
                End If
            End If
        Next
        ' Overwrites the settings file in place with the updated values.
        xmlDoc.Save(fi.FullName)

    End Sub

    Private Sub Salir(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        ' 27 is the Escape character.
        If KeyAscii = 27 Then
            Me.Close()
        End If
    End Sub
    Private Function funFecha() As String
        ' Builds the date as dd/MM/yyyy with zero padding. For example, day 5 of month 3 gives
        ' "05/03/" followed by the four-digit year.
        funFecha = Format(Now, "dd")
        funFecha = funFecha + "/" + Format(Now, "MM")
        funFecha = funFecha + "/" + Format(Now, "yyyy")
        Return funFecha
    End Function
    Private Sub Limpiar()
        TextBox2.Text = ""
        TextBox4.Text = ""
        ' By default the close includes items that are pending delivery, which matches the
        ' CheckBox1 caption set on Load.
        CheckBox1.Checked = True
        TextBox7.Text = ""
        TextBox8.Text = ""
        TextBox9.Text = ""
        TextBox10.Text = ""
        TextBox11.Text = ""
        TextBox12.Text = ""


        ' Clears the description labels that sit next to the range fields. The lookups and
        ' Validated handlers fill them again.
        Label19.Text = ""
        Label20.Text = ""
        Label21.Text = ""
        Label22.Text = ""
        Label25.Text = ""
        Label27.Text = ""

        Label1.Text = "REALICE BACKUP DE LOS DATOS ANTES DE CORRER ESTE PROCESO"
        ' Chr(13) & Chr(10) breaks the warning onto a second line of Label2.
        Label2.Text = "SOLO REALICE ESTE PROCESO UNA VEZ QUE SE HAYAN GRABADO Y" & Chr(13) & Chr(10)
        Label2.Text = Label2.Text + " VERIFICADO TODOS LOS DATOS REFERENTES AL INVENTARIO "

        GroupBox1.Font = New Font("Microsoft Sans Serif", 12, FontStyle.Bold)
        GroupBox1.ForeColor = System.Drawing.Color.Navy
        Label1.Font = New Font("Microsoft Sans Serif", 10, FontStyle.Bold)
        Label1.ForeColor = System.Drawing.Color.Navy
        Label2.Font = New Font("Microsoft Sans Serif", 10, FontStyle.Bold)
        Label2.ForeColor = System.Drawing.Color.Navy


    End Sub
    Private Sub cmdCancelar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Me.Close()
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
        Dim OMens As New frmMensaje
        ' Shows a modal Yes/No confirmation. Only Yes runs Cerrar, and the dialog is disposed
        ' whichever answer is given.
        OMens.lblMensaje.Text = "Desea Cerrar el Inventario?"
        OMens.ShowDialog()
        If OMens.DialogResult = System.Windows.Forms.DialogResult.Yes Then
            Cerrar()
        End If
        OMens.Dispose()
    End Sub
    Public Sub Cerrar()
        Dim codigo As Long
        ' Sends the branch code from TextBox2.Tag, the date text and the pending-delivery flag to
        ' the general close.
        codigo = oInventario.CierreInventarioGeneral(UsuCodigo, EmpCodigo, TextBox2.Tag, TextBox4.Text, CheckBox1.Checked)
        ' Maps the result codes to messages. Any code other than 0, 1 or 2 shows no message.
        Select Case codigo
            Case 0
                mensaje("Inventario General cerrado correctamente")
            Case 1
                mensaje("El inventario General no se ha cerrado, vuelva a intentarlo")
            Case 2
                mensaje("No existen registros de Inventario General disponibles para el cierre")
        End Select
    End Sub
    Private Sub cmdSalir_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Me.Close()
    End Sub
    Public Sub CerrarConAjustes()
        Dim codigo As Long
        Dim TipoComprobanteCierre As Long
        Dim ConceptoCierreEntrada As Long
        Dim ConceptoCierreSalida As Long
        ' Resolves the voucher type "AJA" and the concept numbers "1" and "2" to their internal
        ' codes for the company before calling the close.
        TipoComprobanteCierre = sentFuncion.Validar_Tabla("CODCOMPROBANTE", "TIPOCOMPROBANTE", "NUMTIPOCOMPRO", "AJA", Principal.EmpCodigo, True)
        ConceptoCierreEntrada = sentFuncion.Validar_Tabla("CODCONCEPTO", "CONCEPTO", "NUMCONCEPTO", "1", Principal.EmpCodigo, True)
        ConceptoCierreSalida = sentFuncion.Validar_Tabla("CODCONCEPTO", "CONCEPTO", "NUMCONCEPTO", "2", Principal.EmpCodigo, True)
        ' Passes the range codes from the Tags of TextBox7 to TextBox12, not the numbers typed in
        ' them. The last argument is the fixed value 1.
        codigo = oInventario.CierreInventarioParcialConAjustes(CInt(Principal.SucCodigo), UsuCodigo, Principal.EmpCodigo, Me.TextBox2.Tag, Me.TextBox4.Text, IpMaquina, TipoComprobanteCierre, ConceptoCierreEntrada, ConceptoCierreSalida, TxtMoneda1.TxtMonedaBase, TxtMoneda2.TxtMonedaBase, TextBox7.Tag, TextBox8.Tag, TextBox9.Tag, TextBox10.Tag, TextBox11.Tag, TextBox12.Tag, CheckBox1.Checked, 1)
        Select Case codigo
            Case 0
                mensaje("Inventario Parcial cerrado correctamente")
            Case 1
                mensaje("El inventario Parcial no se ha cerrado, vuelva a intentarlo")
            Case 2
                mensaje("No existen registros de Inventario Parcial disponibles para el cierre")
        End Select
    End Sub
    Private Sub cmdCierre_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCierre.Click
        Dim codigo As Long
        Dim TipoComprobanteCierre As Long
        Dim ConceptoCierreEntrada As Long
        Dim ConceptoCierreSalida As Long
        Dim Moneda1, Moneda2 As Long
        ' Looks up the adjustment voucher type "AJIP" and the concepts "001" for entries and "002"
        ' for exits, then reads the company's two currencies from CONFIGURACION.
        TipoComprobanteCierre = sentFuncion.Validar_Tabla("CODCOMPROBANTE", "TIPOCOMPROBANTE", "NUMTIPOCOMPRO", "AJIP", Principal.EmpCodigo, True)
        ConceptoCierreEntrada = sentFuncion.Validar_Tabla("CODCONCEPTO", "CONCEPTO", "NUMCONCEPTO", "001", Principal.EmpCodigo, True)
        ConceptoCierreSalida = sentFuncion.Validar_Tabla("CODCONCEPTO", "CONCEPTO", "NUMCONCEPTO", "002", Principal.EmpCodigo, True)
        Moneda1 = sentFuncion.Validar_Tabla_Sin_Empresa("MONEDA1", "CONFIGURACION", "CODEMPRESA", Principal.EmpCodigo)
        Moneda2 = sentFuncion.Validar_Tabla_Sin_Empresa("MONEDA2", "CONFIGURACION", "CODEMPRESA", Principal.EmpCodigo)
        ' Gets the sale factor of Moneda1 on the latest quote date that is not after the closing
        ' date. For example, if quotes exist on days 1 and 10 and the closing date is day 7, the
        ' subquery returns day 1. Single quotes in the date are doubled so the value stays inside
        ' the quoted literal, and the string ends with a SQL line comment marker, so any text
        ' after it on that line is ignored.
        TxtMoneda1.Text = sentFuncion.Descripcion_Tabla("factorventa", "cotizacion", " fechamovimiento = " & Chr(13) & Chr(10) & _
        " (select max(fechamovimiento) as Maximo from cotizacion where codempresa = " & _
        EmpCodigo & " and codmoneda =  " & Moneda1 & " and fechamovimiento <= '" & Me.TextBox4.Text.Replace("'", "''") & "') " & Chr(13) & Chr(10) & _
        " AND CODEMPRESA =  " & EmpCodigo & " and codmoneda = " & Moneda1 & " --", "", Principal.EmpCodigo, True)
        ' Same lookup for Moneda2, using the same closing date.
        TxtMoneda2.Text = sentFuncion.Descripcion_Tabla("factorventa", "cotizacion", " fechamovimiento = " & Chr(13) & Chr(10) & _
        " (select max(fechamovimiento) as Maximo from cotizacion where codempresa = " & _
        EmpCodigo & " and codmoneda =  " & Moneda2 & " and fechamovimiento <= '" & Me.TextBox4.Text.Replace("'", "''") & "') " & Chr(13) & Chr(10) & _
        " AND CODEMPRESA =  " & EmpCodigo & " and codmoneda = " & Moneda2 & " --", "", Principal.EmpCodigo, True)


        ' Differs from CerrarConAjustes in the voucher and concept numbers it looks up, in passing
        ' IpMaquina3, and in sending Moneda1 as the last argument. The filter ranges are sent as
        ' the Tags set by the Validated handlers.
        codigo = oInventario.CierreInventarioParcialConAjustes(CInt(Principal.SucCodigo), UsuCodigo, Principal.EmpCodigo, Me.TextBox2.Tag, Me.TextBox4.Text, IpMaquina3, TipoComprobanteCierre, ConceptoCierreEntrada, ConceptoCierreSalida, TxtMoneda1.TxtMonedaBase, TxtMoneda2.TxtMonedaBase, TextBox7.Tag, TextBox8.Tag, TextBox9.Tag, TextBox10.Tag, TextBox11.Tag, TextBox12.Tag, CheckBox1.Checked, Moneda1)
        Select Case codigo
            Case 0
                mensaje("Inventario Parcial cerrado correctamente")
            Case 1
                mensaje("El inventario Parcial no se ha cerrado, vuelva a intentarlo")
            Case 2
                mensaje("No existen registros de Inventario Parcial disponibles para el cierre")
        End Select
    End Sub
    Private Sub TextBox7_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox7.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        ' Enter moves to the next range field. The chain runs TextBox7 to TextBox12 and then on to
        ' cmdCierre.
        If KeyAscii = 13 Then
            Me.TextBox8.Focus()
        End If

        ' '*' opens the FAMILIA lookup. A chosen key other than "0" fills the number and its
        ' description. Handled keeps the '*' from being typed into the field.
        If KeyAscii = 42 Then
            Buscar_Tabla_Ultimo("FAMILIA", "DESFAMILIA", "CODFAMILIA", "NUMFAMILIA", "Buscar Familia", "", "", "", "", "", "", "", "", "", "", "", "", "")
            If Not Campo_clave_tablas = "0" Then
                TextBox7.Text = Campo_numero_tablas
                Label19.Text = Campo_descripcion_tablas
            End If
            e.Handled = True
        End If
        ' Swallows any key whose code has already been turned into 0.
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TextBox7_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox7.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                ' Up goes back to the date field and Down moves on to TextBox8.
                TextBox4.Focus()
            Case Keys.Down
                Me.TextBox8.Focus()
        End Select
    End Sub

    Private Sub TextBox7_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox7.Validated
        ' descripcion_rango fills Label19 and returns a message, which is shown unless it is "0".
        ' The Tag then gets the internal family code that the close receives.
        Mensaje(sentFuncion.descripcion_rango(Me.TextBox7, Me.Label19, "NUMFAMILIA", "FAMILIA", "DESFAMILIA", Principal.EmpCodigo))
        Me.TextBox7.Tag = sentFuncion.Validar_Tabla("CODFAMILIA", "FAMILIA", "NUMFAMILIA", Me.TextBox7.Text, Principal.EmpCodigo, True)
    End Sub

    Private Sub TextBox8_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox8.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If KeyAscii = 13 Then
            Me.TextBox9.Focus()
        End If

        ' Same lookup as TextBox7, filling the second FAMILIA field and Label20.
        If KeyAscii = 42 Then
            Buscar_Tabla_Ultimo("FAMILIA", "DESFAMILIA", "CODFAMILIA", "NUMFAMILIA", "Buscar Familia", "", "", "", "", "", "", "", "", "", "", "", "", "")
            If Not Campo_clave_tablas = "0" Then
                TextBox8.Text = Campo_numero_tablas
                Label20.Text = Campo_descripcion_tablas
            End If
            e.Handled = True
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TextBox8_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox8.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox7.Focus()
            Case Keys.Down
                Me.TextBox9.Focus()
        End Select
    End Sub

    Private Sub TextBox8_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox8.Validated
        ' Fills Label20 and stores the second family code in Tag for the close.
        Mensaje(sentFuncion.descripcion_rango(Me.TextBox8, Me.Label20, "NUMFAMILIA", "FAMILIA", "DESFAMILIA", Principal.EmpCodigo))
        Me.TextBox8.Tag = sentFuncion.Validar_Tabla("CODFAMILIA", "FAMILIA", "NUMFAMILIA", Me.TextBox8.Text, Principal.EmpCodigo, True)
    End Sub

    Private Sub TextBox9_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox9.Validated
        ' Checks the typed number against LINEA, and Tag receives the internal line code sent to
        ' the close.
        Mensaje(sentFuncion.descripcion_rango(Me.TextBox9, Me.Label21, "NUMLINEA", "LINEA", "DESLINEA", Principal.EmpCodigo))
        Me.TextBox9.Tag = sentFuncion.Validar_Tabla("CODLINEA", "LINEA", "NUMLINEA", Me.TextBox9.Text, Principal.EmpCodigo, True)
    End Sub

    Private Sub TextBox9_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox9.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If KeyAscii = 13 Then
            Me.TextBox10.Focus()
        End If

        ' '*' opens the LINEA lookup and fills TextBox9 and Label21 when a line is chosen.
        If KeyAscii = 42 Then
            Buscar_Tabla_Ultimo("LINEA", "DESLINEA", "CODLINEA", "NUMLINEA", "Buscar Linea", "", "", "", "", "", "", "", "", "", "", "", "", "")
            If Not Campo_clave_tablas = "0" Then
                TextBox9.Text = Campo_numero_tablas
                Label21.Text = Campo_descripcion_tablas
            End If
            e.Handled = True
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TextBox9_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox9.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox8.Focus()
            Case Keys.Down
                Me.TextBox10.Focus()
        End Select
    End Sub

    Private Sub TextBox10_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox10.Validated
        ' Stores the second LINEA code in Tag and shows its description in Label22.
        Mensaje(sentFuncion.descripcion_rango(Me.TextBox10, Me.Label22, "NUMLINEA", "LINEA", "DESLINEA", Principal.EmpCodigo))
        Me.TextBox10.Tag = sentFuncion.Validar_Tabla("CODLINEA", "LINEA", "NUMLINEA", Me.TextBox10.Text, Principal.EmpCodigo, True)
    End Sub

    Private Sub TextBox10_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox10.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If KeyAscii = 13 Then
            Me.TextBox11.Focus()
        End If

        ' Same LINEA lookup, filling TextBox10 and Label22.
        If KeyAscii = 42 Then
            Buscar_Tabla_Ultimo("LINEA", "DESLINEA", "CODLINEA", "NUMLINEA", "Buscar Linea", "", "", "", "", "", "", "", "", "", "", "", "", "")
            If Not Campo_clave_tablas = "0" Then
                TextBox10.Text = Campo_numero_tablas
                Label22.Text = Campo_descripcion_tablas
            End If
            e.Handled = True
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TextBox10_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox10.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox9.Focus()
            Case Keys.Down
                Me.TextBox11.Focus()
        End Select
    End Sub

    Private Sub TextBox11_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox11.Validated
        ' Checks the typed number against RUBRO, and Tag receives the internal code sent to the
        ' close.
        Mensaje(sentFuncion.descripcion_rango(Me.TextBox11, Me.Label25, "NUMRUBRO", "RUBRO", "DESRUBRO", Principal.EmpCodigo))
        Me.TextBox11.Tag = sentFuncion.Validar_Tabla("CODRUBRO", "RUBRO", "NUMRUBRO", Me.TextBox11.Text, Principal.EmpCodigo, True)
    End Sub

    Private Sub TextBox11_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox11.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If KeyAscii = 13 Then
            Me.TextBox12.Focus()
        End If

        If KeyAscii = 42 Then
            ' '*' opens the RUBRO lookup and fills TextBox11 and Label25 when one is chosen.
            Buscar_Tabla_Ultimo("RUBRO", "DESRUBRO", "CODRUBRO", "NUMRUBRO", "Buscar Rubro", "", "", "", "", "", "", "", "", "", "", "", "", "")
            If Not Campo_clave_tablas = "0" Then
                TextBox11.Text = Campo_numero_tablas
                Label25.Text = Campo_descripcion_tablas
            End If
            e.Handled = True
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TextBox11_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox11.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox10.Focus()
            Case Keys.Down
                Me.TextBox12.Focus()
        End Select
    End Sub
    Private Sub TextBox12_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox12.Validated
        ' Stores the second RUBRO code in Tag and shows its description in Label27.
        Mensaje(sentFuncion.descripcion_rango(Me.TextBox12, Me.Label27, "NUMRUBRO", "RUBRO", "DESRUBRO", Principal.EmpCodigo))
        Me.TextBox12.Tag = sentFuncion.Validar_Tabla("CODRUBRO", "RUBRO", "NUMRUBRO", Me.TextBox12.Text, Principal.EmpCodigo, True)
    End Sub

    Private Sub TextBox12_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox12.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If KeyAscii = 13 Then
            ' The last range field hands focus to the close button.
            Me.cmdCierre.Focus()
        End If

        If KeyAscii = 42 Then
            Buscar_Tabla_Ultimo("RUBRO", "DESRUBRO", "CODRUBRO", "NUMRUBRO", "Buscar Rubro", "", "", "", "", "", "", "", "", "", "", "", "", "")
            If Not Campo_clave_tablas = "0" Then
                TextBox12.Text = Campo_numero_tablas
                Label27.Text = Campo_descripcion_tablas
            End If
            e.Handled = True
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TextBox12_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox12.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox11.Focus()
            Case Keys.Down
                ' Down wraps around to the branch field, so the arrow keys cycle through the
                ' fields.
                Me.TextBox2.Focus()
        End Select
    End Sub

    Private Sub TextBox2_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox2.TextChanged

    End Sub

    Private Sub TextBox2_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox2.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        ' Any character not found in StringCadena is set to 0 and ends up swallowed below, so only
        ' the characters listed there reach the field.
        If InStr(StringCadena, Chr(KeyAscii), CompareMethod.Text) = 0 Then KeyAscii = 0
        If KeyAscii = 13 Then
            Me.cmdCierre.Focus()
        End If

        If KeyAscii = 42 Then
            ' '*' opens the branch lookup. Unlike the range fields, it also stores the chosen code
            ' in Tag, because the close uses Tag as the branch.
            Buscar_Tabla_Ultimo("SUCURSAL", "DESSUCURSAL", "CODSUCURSAL", "NUMSUCURSAL", "Sucursal", "", "", "", "", "", "", "", "", "", "", "", "", "")
            If Not Campo_clave_tablas = 0 Then
                Me.TextBox2.Tag = Campo_clave_tablas
                Me.TextBox2.Text = Campo_numero_tablas
                Me.Label5.Text = Campo_descripcion_tablas
            End If
            ' Setting KeyAscii to 0 routes the '*' to the Handled branch below, so it is not
            ' typed.
            KeyAscii = 0
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TextBox2_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox2.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox4.Focus()
            Case Keys.Down
                TextBox4.Focus()
        End Select
    End Sub

    Private Sub TextBox2_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox2.Validated
        ' Passes the branch check result, together with the close button, Label5 and the company,
        ' to Mensaje. A result of "0" shows nothing.
        Me.Mensaje(sentFuncion.validacion_codigo_tabla_dependiente(Me.cmdCierre, Me.TextBox2, Me.Label5, "CODSUCURSAL", "SUCURSAL", "DESSUCURSAL", "NUMSUCURSAL", Principal.EmpCodigo))
    End Sub

    Private Sub TextBox4_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox4.Validated
        ' An empty date is accepted here without a check. A non-empty value that IsDate rejects
        ' under the current culture shows a warning and returns focus to the field.
        If Not Me.TextBox4.Text.Trim = "" Then
            If Not IsDate(Me.TextBox4.Text) Then
                Me.Mensaje("No ha ingresado una fecha correcta")
                Me.TextBox4.Focus()
            End If
        End If
    End Sub

    Private Sub TextBox4_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox4.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        ' Uses the same character filter as the branch field, so '*' and Enter work only if
        ' StringCadena contains them.
        If InStr(StringCadena, Chr(KeyAscii), CompareMethod.Text) = 0 Then KeyAscii = 0
        If KeyAscii = 13 Then
            Me.cmdCierre.Focus()
        End If

        ' '*' loads today's date in the funFecha format and tells the user it will be the closing
        ' date.
        If KeyAscii = 42 Then
            TextBox4.Text = funFecha()
            Me.Mensaje("Fecha de hoy cargada como fecha de Cierre")
            e.Handled = True
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TextBox4_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox4.KeyDown
        Select Case e.KeyCode
            ' Up and Down both move to the branch field, so the two header fields alternate.
            Case Keys.Up
                TextBox2.Focus()
            Case Keys.Down
                TextBox2.Focus()

        End Select
    End Sub
End Class
End Namespace

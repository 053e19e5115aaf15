' Lets the user choose a date range, a voucher type, a branch, an issue point and, if wanted, a
' range of credit-note numbers, then sends the matching electronic credit notes on for processing.
' On Load the form clears its fields, sets captions and tooltips, and restores its window state
' and gradient colours from ElriVo.xml. On Closing it writes them back. cmdProcesar runs
' Validaciones, then ArmarCondicion, which fills the shared condicion string with SQL predicates,
' then ProcesarRegistros, which fetches the rows and hands them to
' FacturacionElectronica.DevolucionDE. Key handlers filter typed characters, move focus between
' fields with Enter and the arrow keys, and open lookup dialogs when '*' is pressed.
Imports System.Math
Imports System.Windows.Forms
Imports System.Data.SqlClient
Imports Funcion
Imports System.IO
Imports System.Xml
Imports System.Reflection
Imports System.ComponentModel
Imports System.Drawing.Drawing2D

Namespace Stock
Partial Public Class ProcesarLoteNotaCredito
    Private Moneda As New sentMonedas.Monedas
    Dim ds1, ds2 As DataSet
    Dim newRow1 As DataRow
    Dim i As Integer
    ''' <summary>
    ''' condicion holds the SQL fragment built by ArmarCondicion and cleared by Limpiar. Color1 and
    ''' Color2 hold the colour names that _Closing writes to the configuration file.
    ''' </summary>
    Dim condicion, Color1, Color2 As String

    Public Sub New()
        InitializeComponent()
    End Sub

    ''' <summary>
    ''' Refresh repaints the form so that OnPaintBackground picks up the new colours at once. The
    ''' cached names are taken again in _Closing, so they do not depend on this handler having
    ''' fired.
    ''' </summary>
    Private Sub ColorChanged(ByVal sender As Object, ByVal e As System.EventArgs) _
    Handles TopLeftColor.ColorChanged, BottomRightColor.ColorChanged
        ' Refresh the form
        Refresh()
        ' Colores
        Color1 = TopLeftColor.Color.Name.ToString
        Color2 = BottomRightColor.Color.Name.ToString
    End Sub

    ''' <summary>
    ''' Paints the client area with a diagonal gradient from TopLeftColor to BottomRightColor in
    ''' place of the default background. Any exception while painting is caught and ignored, which
    ''' leaves the background unpainted for that pass, and the Finally block still disposes the
    ''' brush.
    ''' </summary>
    Protected Overrides Sub OnPaintBackground(ByVal e As PaintEventArgs)
        Dim gradiente As Brush

        Try
            gradiente = New LinearGradientBrush(ClientRectangle, _
            TopLeftColor.Color, BottomRightColor.Color, LinearGradientMode.ForwardDiagonal)
            e.Graphics.FillRectangle(gradiente, ClientRectangle)
        Catch ex1 As Exception
        Finally
            ' Release reasources
            If Not gradiente Is Nothing Then
                gradiente.Dispose()
            End If
        End Try
    End Sub

    ''' <summary>
    ''' The gradient brush is sized from ClientRectangle, so the whole form must be repainted at the
    ''' new size, or the old gradient would stay stretched or cut off.
    ''' </summary>
    Private Sub _Resize(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Resize
        ' Refresh the form
        Refresh()
    End Sub

    ''' <summary>
    ''' Reads ElriVo.xml from the folder of the executing assembly. A missing file or a missing
    ''' configuration/Usuario node throws here. Keys are matched against the form name: the plain
    ''' name holds the maximised flag, where "1" means maximised, and the name plus
    ''' "Color1"/"Color2" holds the gradient colours. When a key is absent, the designer defaults
    ''' stay in place.
    ''' </summary>
    Private Sub Configuraciones()
        ' Abrimos el archivo de configuracion
        Dim assem As [Assembly] = [Assembly].GetExecutingAssembly()
        Dim archivoConfiguracion As String = [assem].Location
        archivoConfiguracion = Path.GetDirectoryName(archivoConfiguracion)
        Dim file As New FileInfo(archivoConfiguracion + "\" + "ElriVo.xml")
        Dim doc As New XmlDocument()
        doc.Load(file.FullName)
        For Each objNode As XmlNode In doc("configuration")("Usuario")
            'Buscamos el nodo
            If objNode.Name = "add" Then
                'Para abrir maximizado
                If objNode.Attributes.GetNamedItem("key").Value = Me.Name.ToString Then
                    If objNode.Attributes.GetNamedItem("value").Value = "1" Then
                        Me.WindowState = FormWindowState.Maximized
                    Else
                        Me.WindowState = FormWindowState.Normal
                    End If
                End If
                ' Colores del fonde
                If objNode.Attributes.GetNamedItem("key").Value = Me.Name.ToString + "Color1" Then
                    ' Color.FromName does not throw on a name it does not know, so a bad value in
                    ' the file gives an unusable colour rather than an error.
                    TopLeftColor.Color = drawing.Color.FromName(objNode.Attributes.GetNamedItem("value").Value.ToString)
                End If
                If objNode.Attributes.GetNamedItem("key").Value = Me.Name.ToString + "Color2" Then
                    BottomRightColor.Color = drawing.Color.FromName(objNode.Attributes.GetNamedItem("value").Value.ToString)
                End If
            End If
        Next
    End Sub

    ''' <summary>
    ''' Writes the window state and colours back to ElriVo.xml. Only keys that already exist are
    ''' updated, and no new "add" nodes are created.
    ''' </summary>
    Private Sub _Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles MyBase.Closing
        ' These are read again here so the saved names match the colour pickers even if
        ' ColorChanged never ran.
        Color1 = TopLeftColor.Color.Name.ToString
        Color2 = BottomRightColor.Color.Name.ToString
        ' Leemos el archivo de configuracion
        Dim assem As [Assembly] = [Assembly].GetExecutingAssembly()
        Dim archivoConfiguracion As String = assem.Location
        archivoConfiguracion = Path.GetDirectoryName(archivoConfiguracion)
        Dim file As New FileInfo(archivoConfiguracion + "\" + "ElriVo.xml")
        Dim doc As New XmlDocument()
        doc.Load(file.FullName)
        For Each objNode As XmlNode In doc("configuration")("Usuario")
            ' Buscamos los nodos
            If objNode.Name = "add" Then
                'Para abrir maximizada
                If objNode.Attributes.GetNamedItem("key").Value = Me.Name.ToString Then
                    ' Any state other than Maximized, minimised included, is saved as "0", so the
                    ' form reopens at normal size.
                    If Me.WindowState = FormWindowState.Maximized Then
                        objNode.Attributes.GetNamedItem("value").Value = "1"
                    Else
                        objNode.Attributes.GetNamedItem("value").Value = "0"
                    End If
                End If
                ' Fondo
                If objNode.Attributes.GetNamedItem("key").Value = Me.Name.ToString + "Color1" Then
                    objNode.Attributes.GetNamedItem("value").Value = Color1
                End If
                If objNode.Attributes.GetNamedItem("key").Value = Me.Name.ToString + "Color2" Then
                    objNode.Attributes.GetNamedItem("value").Value = Color2
                End If
            End If
        Next
        ' Guardamos el nuevo estado.
        doc.Save(file.FullName)
    End Sub

    ''' <summary>
    ''' Attached to the form's KeyPress in Texto. Escape (27) closes the form, which raises Closing
    ''' and so saves the window state and colours.
    ''' </summary>
    Private Sub Salir(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        Dim KeyAscii As Short = Asc(e.KeyChar)
        If KeyAscii = 27 Then
            Me.Close()
        End If
    End Sub

    ''' <summary>
    ''' ResetText clears the date controls first, and then both are set to today's short date. A
    ''' cleared form therefore starts with a one-day range that already passes the date checks in
    ''' Validaciones.
    ''' </summary>
    Private Sub Limpiar()
        condicion = ""
        txtPtoExpedicion.Text = ""
        txtSucursal.Text = ""
        txtComprobante.Text = ""
        Fecha1.ResetText()
        Fecha2.ResetText()
        lblComprobante.Text = ""
        txtDesdeFac.Text = ""
        txtHastaFac.Text = ""
        Fecha1.Text = Now.ToShortDateString
        Fecha2.Text = Now.ToShortDateString
    End Sub

    Private Sub Texto()
        Label5.Text = "Desde Fecha"
        Label6.Text = "Hasta Fecha"
        cmdLimpiar.Text = "&Limpiar"
        Tool1.SetToolTip(cmdProcesar, "Procesa las facturas electrónicas en el periodo de tiempo asignado")
        Tool1.SetToolTip(cmdLimpiar, "Limpia los criterios del proceso")
        ' Texto runs once from Load. Calling it again would attach Salir a second time.
        AddHandler KeyPress, AddressOf Salir
    End Sub
    ''' <summary>
    ''' Configuraciones runs last so that the saved window state and colours override whatever the
    ''' earlier steps and the designer set. If it throws, the rest of Load has already run.
    ''' </summary>
    Private Sub _Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        'cargar form
        Principal.AsignarEventos(Me)
        Limpiar()
        Texto()
        Configuraciones()
    End Sub

    ''' <summary>
    ''' condicion is rebuilt only after validation passes, so ProcesarRegistros never runs with a
    ''' filter left over from a failed attempt.
    ''' </summary>
    Private Sub cmdProcesar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdProcesar.Click
        If Validaciones() Then
            ArmarCondicion()
            ProcesarRegistros()
        End If
    End Sub

    ''' <summary>
    ''' A Nothing result ends the method without any message. Otherwise the row count is shown
    ''' before anything is sent, for example "Se procesaran 12 comprobantes" for 12 rows, and
    ''' answering No stops with nothing sent.
    ''' </summary>
    Private Sub ProcesarRegistros()
        Dim list As DataTable
        Dim Devolucion As New SentDevolucion.Devolucion
        list = Devolucion.NotaCreditoElectronicasPorPeriodo(condicion, EmpCodigo)
        If list Is Nothing Then
            Exit Sub
        End If

        If MsgBox("Se procesaran " & list.Rows.Count & " comprobantes, desea continuar?", MsgBoxStyle.Information + MsgBoxStyle.YesNo, "Facturacion Electronica") = MsgBoxResult.No Then
            Exit Sub
        End If

        Mensaje("Procesando envío a la SET...")
        If Not list Is Nothing Then
            Dim st As New FacturacionElectronica.DevolucionDE(EmpCodigo)
            ' RunSynchronously runs the lambda on the calling UI thread, so the form is blocked
            ' until processing ends. Exceptions raised inside the lambda are stored in the task
            ' instead of being thrown here, which is why IsFaulted is checked. GetBaseException
            ' unwraps the AggregateException to the innermost error for the message. The voucher
            ' type is passed as txtComprobante.Tag, not as its text.
            Dim tarea As New Task(Sub() st.ProcesarNotaCreditoElectronicaAsincrono(list, txtSucursal.Text.Trim, txtComprobante.Tag, False, ""))
            tarea.RunSynchronously()
            If tarea.IsFaulted Then
                MsgBox(tarea.Exception.GetBaseException.Message, MsgBoxStyle.Critical, "Facturacion Electronica")
            End If
        End If
    End Sub
    Private Sub cmdLimpiar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdLimpiar.Click
        Limpiar()
    End Sub

    ''' <summary>
    ''' Enter (13) moves on to Fecha2. '*' (42) shows the control's own Mensaje text.
    ''' </summary>
    Private Sub Fecha1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Fecha1.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        If KeyAscii = 13 Then
            Fecha2.Focus()
        End If
        If KeyAscii = 42 Then
            Mensaje(Fecha1.Mensaje)
        End If
    End Sub

    ''' <summary>
    ''' Enter from the second date goes straight to the Procesar button and skips the other fields.
    ''' </summary>
    Private Sub Fecha2_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Fecha2.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        If KeyAscii = 13 Then
            cmdProcesar.Focus()
        End If
        If KeyAscii = 42 Then
            Mensaje(Fecha2.Mensaje)
        End If
    End Sub

    ''' <summary>
    ''' Arrow keys move between fields, and Up wraps back to txtHastaFac. Marking the key Handled
    ''' keeps it from also reaching the date control's own key handling.
    ''' </summary>
    Private Sub Fecha1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Fecha1.KeyDown
        Select Case e.KeyCode
            Case Windows.Forms.Keys.Up
                txtHastaFac.Focus()
                e.Handled = True
            Case Windows.Forms.Keys.Down
                Fecha2.Focus()
                e.Handled = True
        End Select
    End Sub

    Private Sub Fecha2_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Fecha2.KeyDown
        Select Case e.KeyCode
            Case Windows.Forms.Keys.Up
                Fecha1.Focus()
                e.Handled = True
            Case Windows.Forms.Keys.Down
                txtComprobante.Focus()
                e.Handled = True

        End Select
    End Sub

    Private Sub Fecha1_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Fecha1.Validated
        Mensaje(Fecha1.Mensaje)
    End Sub

    Private Sub Fecha2_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Fecha2.Validated
        Mensaje(Fecha2.Mensaje)
    End Sub


    ''' <summary>
    ''' Checks run in a fixed order, and the first one that fails shows its message, focuses that
    ''' field and returns False. Both dates are required. Equal dates pass because only a strictly
    ''' earlier end date is rejected: a start of the 10th and an end of the 9th fails, while the
    ''' 10th to the 10th passes. After the dates, the voucher type, the issue point and the branch
    ''' must each be non-blank after trimming.
    ''' </summary>
    Function Validaciones() As Boolean
        If (Fecha1.FechaCadena <> "" And Fecha2.FechaCadena <> "") Then
            If (Fecha2.FechaDate < Fecha1.FechaDate) Then
                Mensaje("La fecha desde debe ser Menor")
                Fecha2.Focus()
                Return False
            End If
        Else
            Fecha1.Focus()
            Mensaje("Ingrese rango de fecha")
            Return False
        End If
        If txtComprobante.Text.Trim = "" Then
            Mensaje("Ingrese Tipo de Comprobante")
            txtComprobante.Focus()
            Return False
        End If
        If txtPtoExpedicion.Text.Trim = "" Then
            Mensaje("Ingrese Punto de Expedicion")
            txtPtoExpedicion.Focus()
            Return False
        End If
        If txtSucursal.Text.Trim = "" Then
            Mensaje("Ingrese Sucursal")
            txtSucursal.Focus()
            Return False
        End If
        Return True
    End Function

    Private Sub txtComprobante_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtComprobante.TextChanged
    End Sub

    ''' <summary>
    ''' Every fragment starts with AND, so condicion can only be appended after an existing
    ''' predicate and cannot stand alone as a WHERE clause. Each value has its single quotes doubled
    ''' so that it stays inside its SQL string literal.
    ''' </summary>
    Private Sub ArmarCondicion()
        condicion = ""

        If Fecha1.FechaCadena <> "" And Fecha2.FechaCadena <> "" Then
            ' Both ends of the range are inclusive, and the text of each date control is turned
            ' into DATETIME by the server through CAST.
            condicion = condicion & "AND D.FECHADEVOLUCION >= CAST('" & Replace(Fecha1.FechaCadena, "'", "''") & "' AS DATETIME) AND D.FECHADEVOLUCION <= CAST('" & Replace(Fecha2.FechaCadena, "'", "''") & "' AS DATETIME) "
        End If
        If Fecha1.FechaCadena <> "" And Fecha2.FechaCadena = "" Then
            condicion = condicion & "AND D.FECHADEVOLUCION >= CAST('" & Replace(Fecha1.FechaCadena, "'", "''") & "' AS DATETIME) "
        End If
        If Fecha1.FechaCadena = "" And Fecha2.FechaCadena <> "" Then
            condicion = condicion & "AND D.FECHADEVOLUCION <= CAST('" & Replace(Fecha2.FechaCadena, "'", "''") & "' AS DATETIME) "
        End If
        ' Credit-note numbers are compared as text, not as numbers, so '9' sorts after '10'.
        ' Either bound may be left empty to give an open range.
        If txtDesdeFac.Text <> "" And txtHastaFac.Text <> "" Then
            condicion = condicion & "AND D.NUMDEVOLUCION >= '" & Replace(txtDesdeFac.Text, "'", "''") & "' AND D.NUMDEVOLUCION <= '" & Replace(txtHastaFac.Text, "'", "''") & "'  "
        End If
        If txtDesdeFac.Text <> "" And txtHastaFac.Text = "" Then
            condicion = condicion & "AND D.NUMDEVOLUCION >= '" & Replace(txtDesdeFac.Text, "'", "''") & "' "
        End If
        If txtDesdeFac.Text = "" And txtHastaFac.Text <> "" Then
            condicion = condicion & "AND D.NUMDEVOLUCION <= '" & Replace(txtHastaFac.Text, "'", "''") & "' "
        End If
        ' SUBSTRING in SQL counts from 1, so characters 1 to 3 of the number must equal the branch
        ' and characters 4 to 6 the issue point. With branch "001" and issue point "002", only
        ' numbers beginning "001002" match.
        condicion = condicion & " AND  SUBSTRING(NUMDEVOLUCION,4,3)  = '" & Replace(txtPtoExpedicion.Text.Trim, "'", "''") & "' "
        condicion = condicion & " AND  SUBSTRING(NUMDEVOLUCION,1,3)  = '" & Replace(txtSucursal.Text.Trim, "'", "''") & "' "
        ' The voucher filter uses the typed NUMTIPOCOMPRO text, while processing receives the code
        ' held in txtComprobante.Tag.
        condicion = condicion & " AND  NUMTIPOCOMPRO  = '" & Replace(txtComprobante.Text.Trim, "'", "''") & "' "
    End Sub

    ''' <summary>
    ''' Shows the voucher description in lblComprobante and refreshes Tag from Validar_Tabla each
    ''' time the field is validated. ProcesarRegistros and the invoice lookups read this Tag.
    ''' </summary>
    Private Sub txtComprobante_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtComprobante.Validated
        Mensaje(funcion.descripcion_rango(txtComprobante, lblComprobante, "NUMTIPOCOMPRO", "TIPOCOMPROBANTE", "DESCOMPROBANTE", EmpCodigo))
        txtComprobante.Tag = funcion.Validar_Tabla("CODCOMPROBANTE", "TIPOCOMPROBANTE", "NUMTIPOCOMPRO", txtComprobante.Text.Trim, EmpCodigo)
    End Sub


    ''' <summary>
    ''' Any character not found in StringCadena becomes 0 and is swallowed through Handled. '*' is
    ''' tested after that filter, so it opens the lookup only if it passes StringCadena. The lookup
    ''' offers only vouchers whose ELECTRONICO flag is 1.
    ''' </summary>
    Private Sub txtComprobante_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtComprobante.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        If InStr(StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else
            If KeyAscii = 13 Then
                txtSucursal.Focus()
            End If
        End If
        If KeyAscii = 42 Then
            Buscar_Tabla("TIPOCOMPROBANTE", "DESCOMPROBANTE", "CODCOMPROBANTE", "NUMTIPOCOMPRO", "Buscar Comprobantes", "ISNULL(ELECTRONICO,0) = 1 AND CODEMPRESA =", "", "", "", "", "", "", "", "", "", "", "")
            ' A nonzero Campo_clave_tablas is taken as a selection, and it fills Tag, text and
            ' label together. A zero leaves all three as they were.
            If Campo_clave_tablas <> 0 Then
                txtComprobante.Tag = Campo_clave_tablas
                txtComprobante.Text = Campo_numero_tablas
                lblComprobante.Text = Campo_descripcion_tablas
            End If
            KeyAscii = 0
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Up returns to Fecha2 and Down goes to the branch field, the same order that Enter follows.
    ''' </summary>
    Private Sub txtComprobante_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtComprobante.KeyDown
        Select Case e.KeyCode
            Case Windows.Forms.Keys.Up
                Fecha2.Focus()
                e.Handled = True
            Case Windows.Forms.Keys.Down
                txtSucursal.Focus()
                e.Handled = True
        End Select
    End Sub


    ''' <summary>
    ''' Length is checked before the numeric test: "12" gets the length message and "1A3" the
    ''' numeric one. These checks only show a message and do not stop focus from leaving the field.
    ''' </summary>
    Private Sub txtSucursal_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtSucursal.Validated
        If txtSucursal.Text.Trim.Length <> 3 Then
            Mensaje("La sucursal debe poseer 3 dígitos")
            Exit Sub
        ElseIf Not IsNumeric(txtSucursal.Text.Trim) Then
            Mensaje("La sucursal debe ser numerica")
            Exit Sub
        End If
    End Sub

    Private Sub txtSucursal_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtSucursal.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        If InStr(StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else
            If KeyAscii = 13 Then
                txtPtoExpedicion.Focus()
            End If
        End If
        If KeyAscii = 42 Then
            ' The branch lookup offers the first three characters of sale numbers in VENTAS, along
            ' with the branch name from SUCURSAL. The chosen value is written as text, and its key
            ' goes into Tag.
            Buscar_Tabla("VENTAS V JOIN SUCURSAL S ON S.CODSUCURSAL = V.CODSUCURSAL", "ISNULL(MAX(DESSUCURSAL),'')", "ISNULL(SUBSTRING(NUMVENTA, 1 ,3 ),'')", "ISNULL(SUBSTRING(NUMVENTA, 1 ,3 ),'')", "Buscar Sucursal", "  V.CODEMPRESA =", "ISNULL(SUBSTRING(NUMVENTA, 1 ,3 ),'')", "", "", "", "", "", "", "", "", "", "")
            If Campo_clave_tablas <> 0 Then
                txtSucursal.Tag = Campo_clave_tablas
                txtSucursal.Text = Campo_numero_tablas
            End If
            KeyAscii = 0
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub txtSucursal_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtSucursal.KeyDown
        Select Case e.KeyCode
            Case Windows.Forms.Keys.Up
                txtComprobante.Focus()
                e.Handled = True
            Case Windows.Forms.Keys.Down
                txtPtoExpedicion.Focus()
                e.Handled = True
        End Select

    End Sub

    ''' <summary>
    ''' Same checks as the branch field: a length of three first, then numeric, and only a message
    ''' on failure.
    ''' </summary>
    Private Sub txtPtoExpedicion_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtPtoExpedicion.Validated
        If txtPtoExpedicion.Text.Trim.Length <> 3 Then
            Mensaje("El Punto de Expedicion debe poseer 3 dígitos")
            Exit Sub
        ElseIf Not IsNumeric(txtPtoExpedicion.Text.Trim) Then
            Mensaje("La Punto de Expedicion debe ser numerico")
            Exit Sub
        End If
    End Sub

    Private Sub txtPtoExpedicion_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtPtoExpedicion.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        If InStr(StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else
            If KeyAscii = 13 Then
                txtDesdeFac.Focus()
            End If
        End If
        If KeyAscii = 42 Then
            ' Issue points are narrowed to sales whose first three characters equal the branch
            ' already typed, so the branch should be filled in first. With an empty branch, only
            ' sales with no prefix would match.
            Buscar_Tabla("VENTAS V JOIN SUCURSAL S ON S.CODSUCURSAL = V.CODSUCURSAL", "ISNULL(MAX(DESSUCURSAL),'')", "ISNULL(SUBSTRING(NUMVENTA, 4,3 ),'')", "ISNULL(SUBSTRING(NUMVENTA, 4 ,3 ),'')", "Buscar Sucursal", "ISNULL(SUBSTRING(NUMVENTA, 1 ,3 ),'') = '" & Replace(txtSucursal.Text.Trim, "'", "''") & "' AND V.CODEMPRESA =", "ISNULL(SUBSTRING(NUMVENTA, 4 ,3 ),'')", "", "", "", "", "", "", "", "", "", "")
            If Campo_clave_tablas <> 0 Then
                txtPtoExpedicion.Tag = Campo_clave_tablas
                txtPtoExpedicion.Text = Campo_numero_tablas
            End If
            KeyAscii = 0
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub Fecha1_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Fecha1.TextChanged

    End Sub

    Private Sub txtPtoExpedicion_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtPtoExpedicion.TextChanged

    End Sub

    Private Sub txtDesdeFac_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtDesdeFac.TextChanged

    End Sub

    Private Sub txtPtoExpedicion_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtPtoExpedicion.KeyDown
        Select Case e.KeyCode
            Case Windows.Forms.Keys.Up
                txtSucursal.Focus()
                e.Handled = True
            Case Windows.Forms.Keys.Down
                txtDesdeFac.Focus()
                e.Handled = True
        End Select
    End Sub

    ''' <summary>
    ''' '*' needs a voucher type first. Convert.ToString turns a Nothing Tag into "", so an
    ''' unvalidated type blocks the lookup. The Tag is joined into the filter as a bare number. The
    ''' selected Campo_descripcion_tablas is what goes into the box.
    ''' </summary>
    Private Sub txtDesdeFac_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtDesdeFac.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        If InStr(StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else
            If KeyAscii = 13 Then
                txtHastaFac.Focus()
            End If
        End If
        If KeyAscii = 42 Then
            If Convert.ToString(txtComprobante.Tag) = "" Then
                Mensaje("Ingrese Tipo de Comprobante")
                e.Handled = True
                Exit Sub
            End If
            Buscar_Tabla("VENTAS", "NUMVENTA", "CODVENTA", "FECHAVENTA", "FACTURA", " CODCOMPROBANTE = " & txtComprobante.Tag & " AND CODEMPRESA = ", "", "", "", "", "", "", "", "", "", "", "")
            If Campo_clave_tablas <> 0 Then
                txtDesdeFac.Tag = Campo_clave_tablas
                txtDesdeFac.Text = Campo_descripcion_tablas
            End If
            KeyAscii = 0
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub txtHastaFac_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtHastaFac.TextChanged

    End Sub

    ''' <summary>
    ''' Enter here wraps focus back to Fecha1. The '*' lookup works the same way as in txtDesdeFac,
    ''' with the same requirement for a voucher Tag.
    ''' </summary>
    Private Sub txtHastaFac_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtHastaFac.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        If InStr(StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else
            If KeyAscii = 13 Then
                Fecha1.Focus()
            End If
        End If
        If KeyAscii = 42 Then
            If Convert.ToString(txtComprobante.Tag) = "" Then
                Mensaje("Ingrese Tipo de Comprobante")
                e.Handled = True
                Exit Sub
            End If
            Buscar_Tabla("VENTAS", "NUMVENTA", "CODVENTA", "FECHAVENTA", "FACTURA", " CODCOMPROBANTE = " & txtComprobante.Tag & " AND CODEMPRESA = ", "", "", "", "", "", "", "", "", "", "", "")
            If Campo_clave_tablas <> 0 Then
                txtHastaFac.Tag = Campo_clave_tablas
                txtHastaFac.Text = Campo_descripcion_tablas
            End If
            KeyAscii = 0
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Down wraps to Fecha1, which closes the loop of arrow-key navigation through the filter
    ''' fields.
    ''' </summary>
    Private Sub txtHastaFac_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtHastaFac.KeyDown
        Select Case e.KeyCode
            Case Windows.Forms.Keys.Up
                txtDesdeFac.Focus()
                e.Handled = True
            Case Windows.Forms.Keys.Down
                Fecha1.Focus()
                e.Handled = True
        End Select
    End Sub

    ''' <summary>
    ''' Up goes back to the issue point and Down to the upper bound of the number range.
    ''' </summary>
    Private Sub txtDesdeFac_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtDesdeFac.KeyDown
        Select Case e.KeyCode
            Case Windows.Forms.Keys.Up
                txtPtoExpedicion.Focus()
                e.Handled = True
            Case Windows.Forms.Keys.Down
                txtHastaFac.Focus()
                e.Handled = True
        End Select
    End Sub
End Class
End Namespace

' Sends a filtered batch of electronic debit notes for processing. On load the form wires events,
' sets default criteria and captions, then applies stored window and colour settings. The user
' fills in the voucher type, branch, issue point, optional sale-number range and dates; pressing
' '*' in a box opens Buscar_Tabla, and the handler then copies Campo_clave_tablas,
' Campo_numero_tablas or Campo_descripcion_tablas into the box. Processing runs Validaciones, then
' ArmarCondicion builds the shared condicion text, and ProcesarRegistros uses it to fetch the rows
' and hand them to NotaDebitoDE. txtComprobante.Tag must hold the voucher code, set on validation
' or lookup, before processing.
Imports Funcion.Funcion
Imports Printing.Printing
Imports System.Data.SqlClient
Imports System.IO
Imports System.Xml
Imports System.ComponentModel
Imports System.Reflection


Namespace Stock
''' <summary>
''' Screen that picks electronic debit notes by voucher type, branch, issue point, number range and
''' date range, and sends the matches to the SET in one batch. Window state and gradient colours are
''' read from and written back to ElriVo.xml.
''' </summary>
Partial Public Class ProcesarLoteNotaDebito

    Private Moneda As New sentMonedas.Monedas
    Private ds1, ds2 As DataSet
    Private newRow1 As DataRow
    Dim i As Integer
    ''' <summary>
    ''' SQL fragment rebuilt by ArmarCondicion and cleared by Limpiar, passed unchanged to
    ''' NotaDebitoElectronicasPorPeriodo; every clause starts with AND, so the fragment is never a
    ''' standalone WHERE.
    ''' </summary>
    Private condicion As String
    ''' <summary>
    ''' Colour names for the closing save, taken from the pickers in ColorChanged and at closing.
    ''' </summary>
    Dim Color1 As String
    Dim Color2 As String

#Region " Windows Form Designer generated code "

#End Region

    ''' <summary>
    ''' Refresh repaints the background through OnPaintBackground with the new pair of colours.
    ''' Color.Name gives the known colour name for named colours, the form that Configuraciones
    ''' later passes to Color.FromName.
    ''' </summary>
    Private Sub ColorChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TopLeftColor.ColorChanged, BottomRightColor.ColorChanged
        Refresh()
        Color1 = TopLeftColor.Color.Name.ToString
        Color2 = BottomRightColor.Color.Name.ToString
    End Sub

    ''' <summary>
    ''' A diagonal gradient over the whole client area, running from TopLeftColor to
    ''' BottomRightColor, replaces the default background fill.
    ''' </summary>
    Protected Overrides Sub OnPaintBackground(ByVal e As System.Windows.Forms.PaintEventArgs)
        Dim br As Brush

        Try
            br = New System.Drawing.Drawing2D.LinearGradientBrush(Me.ClientRectangle, TopLeftColor.Color, BottomRightColor.Color, Drawing2D.LinearGradientMode.ForwardDiagonal)
            e.Graphics.FillRectangle(br, Me.ClientRectangle)

        Catch
        Finally
            ' Disposing in Finally releases the GDI brush even when creating or filling throws.
            If br IsNot Nothing Then br.Dispose()
        End Try
    End Sub

    ''' <summary>
    ''' The gradient is sized from ClientRectangle, so after a resize the whole form is repainted,
    ''' not only the newly exposed strip.
    ''' </summary>
    Private Sub _Resize(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Resize
        Refresh()
    End Sub

    ''' <summary>
    ''' Reads ElriVo.xml from the folder of the executing assembly. Load throws if the file is
    ''' missing. The file needs a configuration/Usuario element, and every add child must carry key
    ''' and value attributes.
    ''' </summary>
    Private Sub Configuraciones()
        ' Se captura el ensamblado del formulario o aplicación
        Dim appAssembly As Assembly = Assembly.GetExecutingAssembly()

        ' Se obtiene la ruta donde se encuentra el ejecutable 
        Dim appPath As String = appAssembly.Location

        ' Se asigna el path a una cadena de caracteres ...
        Dim rootFolder As String = appPath

        ' Se obtiene el directorio base del ejecutable (aplicación) 
        rootFolder = Path.GetDirectoryName(appPath)

        ' Creamos una instancia del archivo de configuraciones
        Dim file As FileInfo = New FileInfo(rootFolder & "\ElriVo.xml")

        'Creamos una instancia del documento que sera procesado 
        Dim xDoc As XmlDocument = New XmlDocument()

        'Cargamos el archivo de configuraciones 
        xDoc.Load(file.FullName)

        ' Obtenemos la coleccion de elementos 
        Dim lst As XmlNodeList = xDoc("configuration")("Usuario").ChildNodes

        ' Only add nodes are examined. For a form named ProcesarLoteNotaDebito the keys read are
        ' ProcesarLoteNotaDebito for window state, ProcesarLoteNotaDebitoColor1 and
        ' ProcesarLoteNotaDebitoColor2 for the gradient.
        For Each node As XmlNode In lst
            If node.Name = "add" Then
                'Buscamos las propiedades del Form
                If node.Attributes.GetNamedItem("key").Value = (Me.Name.ToString) Then
                    ' Any value other than "1", including "0" or an empty string, opens the form
                    ' in normal state.
                    If node.Attributes.GetNamedItem("value").Value = "1" Then
                        Me.WindowState = FormWindowState.Maximized
                    Else
                        Me.WindowState = FormWindowState.Normal
                    End If
                End If
                'Buscamos colores 2017-02-09
                If node.Attributes.GetNamedItem("key").Value = (Me.Name.ToString & "Color1") Then
                    Me.TopLeftColor.Color = Color.FromName(node.Attributes.GetNamedItem("value").Value.ToString)
                End If
                If node.Attributes.GetNamedItem("key").Value = (Me.Name.ToString & "Color2") Then
                    Me.BottomRightColor.Color = Color.FromName(node.Attributes.GetNamedItem("value").Value.ToString)
                End If
            End If
        Next node
    End Sub

    ''' <summary>
    ''' Mirrors Configuraciones: reloads the file, overwrites the values of matching add entries and
    ''' saves. No entry is created, so this form's settings persist only if the file already holds
    ''' its three keys.
    ''' </summary>
    Private Sub _Closing(ByVal sender As System.Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles MyBase.Closing
        ' Names are re-read here so the saved colours are current even if ColorChanged never fired
        ' in this session.
        Color1 = TopLeftColor.Color.Name.ToString
        Color2 = BottomRightColor.Color.Name.ToString
        ' Se captura el ensamblado del formulario o aplicación
        Dim appAssembly As Assembly = Assembly.GetExecutingAssembly()

        ' Se obtiene la ruta donde se encuentra el ejecutable 
        Dim appPath As String = appAssembly.Location

        ' Se asigna el path a una cadena de caracteres ...
        Dim rootFolder As String = appPath

        ' Se obtiene el directorio base del ejecutable (aplicación) 
        rootFolder = Path.GetDirectoryName(appPath)

        ' Creamos una instancia del archivo de configuraciones
        Dim file As FileInfo = New FileInfo(rootFolder & "\ElriVo.xml")

        'Creamos una instancia del documento que sera procesado 
        Dim xDoc As XmlDocument = New XmlDocument()

        'Cargamos el archivo de configuraciones 
        xDoc.Load(file.FullName)

        Dim node As XmlNode

        For Each node In xDoc("configuration")("Usuario").ChildNodes
            If node.Name = "add" Then
                'Buscamos las propiedades del Form
                If node.Attributes.GetNamedItem("key").Value = (Me.Name.ToString) Then
                    ' Minimized is stored as "0", the same as normal, so the next load restores it
                    ' in normal state.
                    If WindowState = FormWindowState.Maximized Then
                        node.Attributes.GetNamedItem("value").Value = "1"
                    Else
                        node.Attributes.GetNamedItem("value").Value = "0"
                    End If
                End If
                'Buscamos colores 2017-02-09
                If node.Attributes.GetNamedItem("key").Value = (Me.Name.ToString & "Color1") Then
                    node.Attributes.GetNamedItem("value").Value = Color1
                End If
                If node.Attributes.GetNamedItem("key").Value = (Me.Name.ToString & "Color2") Then
                    node.Attributes.GetNamedItem("value").Value = Color2
                End If
            End If
        Next
        ' The whole loaded document is written back, so entries for other forms are kept as they
        ' were read.
        xDoc.Save(file.FullName)
    End Sub

    ''' <summary>
    ''' Attached to the form's KeyPress by Texto; Esc closes the form, which runs _Closing and saves
    ''' the settings.
    ''' </summary>
    Private Sub Salir(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        Dim kAscii As Short = Asc(e.KeyChar) 'codigo ascii
        If kAscii = 27 Then Me.Close() 'esc
    End Sub

    ''' <summary>
    ''' ResetText followed by today's short date leaves both date boxes at today, so the default
    ''' range covers one day.
    ''' </summary>
    Private Sub Limpiar()
        condicion = ""
        Me.txtPtoExpedicion.Text = ""
        Me.txtSucursal.Text = ""
        Me.txtComprobante.Text = ""
        Me.Fecha1.ResetText()
        Me.Fecha2.ResetText()
        Me.lblComprobante.Text = ""
        Me.txtDesdeFac.Text = ""
        Me.txtHastaFac.Text = ""
        Fecha1.Text = Now.ToShortDateString
        Fecha2.Text = Now.ToShortDateString
    End Sub
    ''' <summary>
    ''' Called only from _Load, so Salir is attached to KeyPress once per form instance.
    ''' </summary>
    Private Sub Texto()
        Me.Label5.Text = "Desde Fecha"
        Me.Label6.Text = "Hasta Fecha"
        Me.cmdLimpiar.Text = "&Limpiar"
        Tool1.SetToolTip(cmdProcesar, "Procesa las facturas electrónicas en el periodo de tiempo asignado")
        Tool1.SetToolTip(cmdLimpiar, "Limpia los criterios del proceso")
        AddHandler KeyPress, AddressOf Salir
    End Sub

    ''' <summary>
    ''' Configuraciones runs last, so window state and colours from ElriVo.xml override anything set
    ''' earlier in loading.
    ''' </summary>
    Private Sub _Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        AsignarEventos(Me)
        Limpiar()
        Texto()
        Configuraciones()
    End Sub

    ''' <summary>
    ''' ArmarCondicion reads the same fields Validaciones checks, so it only runs once they pass;
    ''' ProcesarRegistros then uses the condicion it built.
    ''' </summary>
    Private Sub cmdProcesar_Click(sender As Object, e As EventArgs) Handles cmdProcesar.Click
        If Validaciones() Then
            ArmarCondicion()
            ProcesarRegistros()
        End If
    End Sub

    Private Sub ProcesarRegistros()
        Dim dt As DataTable
        Dim dvDE As FacturacionElectronica.NotaDebitoDE
        With Me
            dt = (New SentVentas.Ventas).NotaDebitoElectronicasPorPeriodo(condicion, EmpCodigo)
            ' The count is the number of rows matched for EmpCodigo; answering No returns before
            ' NotaDebitoDE is created, so nothing is sent.
            If MsgBox("Se procesaran " & dt.Rows.Count & " comprobantes, desea continuar?", MsgBoxStyle.Information + MsgBoxStyle.YesNo, "Facturacion Electronica") = MsgBoxResult.No Then Exit Sub
            Mensaje("Procesando envío a la SET...")
            dvDE = New FacturacionElectronica.NotaDebitoDE(EmpCodigo)
            If Not dt Is Nothing Then
                ' The voucher code comes from txtComprobante.Tag; CInt of a Tag that is still
                ' Nothing yields 0. The branch is passed trimmed, as typed.
                Dim Accion = Sub() dvDE.ProcesarFacturaElectronicaAsincrono(dt, .txtSucursal.Text.Trim, CInt(.txtComprobante.Tag), False, "")
                Dim Tarea As New Task(Accion)
                ' RunSynchronously runs the lambda on the current UI thread and returns when it
                ' ends, so the form waits during sending. An exception thrown inside is stored on
                ' the task rather than rethrown, hence the IsFaulted check, and GetBaseException
                ' reaches the innermost exception for the message.
                Tarea.RunSynchronously()
                If Tarea.IsFaulted Then MsgBox(Tarea.Exception.GetBaseException.Message, MsgBoxStyle.Critical, "Facturacion Electronica")
            End If
        End With
    End Sub

    Private Sub cmdLimpiar_Click(sender As Object, e As EventArgs) Handles cmdLimpiar.Click
        Limpiar()
    End Sub

    ''' <summary>
    ''' Enter order: txtComprobante, txtSucursal, txtPtoExpedicion, txtDesdeFac, txtHastaFac,
    ''' Fecha1, Fecha2, then cmdProcesar. '*' in a date box shows the control's own Mensaje instead
    ''' of opening a lookup.
    ''' </summary>
    Private Sub Fecha1_KeyPress(sender As Object, e As KeyPressEventArgs) Handles Fecha1.KeyPress
        Dim kAscii As Short = Asc(e.KeyChar) 'codigo ascii
        If kAscii = 13 Then 'enter
            Me.Fecha2.Focus() 'pasamos el foco
        End If
        If kAscii = 42 Then 'asterisco
            Mensaje(Fecha1.Mensaje)
        End If
    End Sub

    Private Sub Fecha2_KeyPress(sender As Object, e As KeyPressEventArgs) Handles Fecha2.KeyPress
        Dim kAscii As Short = Asc(e.KeyChar) 'codigo ascii
        If kAscii = 13 Then 'enter
            Me.cmdProcesar.Focus() 'pasamos el foco
        End If
        If kAscii = 42 Then 'asterisco
            Mensaje(Fecha2.Mensaje)
        End If
    End Sub

    ''' <summary>
    ''' Down arrows move round a ring, Fecha1, Fecha2, txtComprobante, txtSucursal,
    ''' txtPtoExpedicion, txtDesdeFac, txtHastaFac and back to Fecha1; Up walks the same ring
    ''' backwards.
    ''' </summary>
    Private Sub Fecha1_KeyDown(sender As Object, e As KeyEventArgs) Handles Fecha1.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                Me.txtHastaFac.Focus() 'pasamos el foco
                ' Handled stops the control from also acting on the arrow key after focus moves.
                e.Handled = True
            Case Keys.Down
                Me.Fecha2.Focus() 'pasamos el foco
                e.Handled = True
        End Select
    End Sub

    Private Sub Fecha2_KeyDown(sender As Object, e As KeyEventArgs) Handles Fecha2.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                Me.Fecha1.Focus() 'pasamos el foco
                e.Handled = True
            Case Keys.Down
                Me.txtComprobante.Focus() 'pasamos el foco
                e.Handled = True
        End Select
    End Sub

    Private Sub Fecha1_Validated(sender As Object, e As EventArgs) Handles Fecha1.Validated
        Mensaje(Fecha1.Mensaje)
    End Sub

    Private Sub Fecha2_Validated(sender As Object, e As EventArgs) Handles Fecha2.Validated
        Mensaje(Fecha2.Mensaje)
    End Sub

    ''' <summary>
    ''' Checks run in the order dates, voucher type, issue point, branch; the first failure focuses
    ''' its field and returns False. Both dates are required here, so ArmarCondicion always gets
    ''' both when called from cmdProcesar_Click. Branch and issue point need only be non-empty;
    ''' their length and digit checks are messages in the Validated handlers.
    ''' </summary>
    Function Validaciones() As Boolean
        If Fecha1.FechaCadena <> "" And Fecha2.FechaCadena <> "" Then
            ' A Hasta date one day before Desde is rejected; equal dates pass and select a single
            ' day.
            If Fecha2.FechaDate < Fecha1.FechaDate Then
                Mensaje("La fecha desde debe ser Menor")
                Fecha2.Focus()
                Return False
            End If
        Else
            Fecha1.Focus()
            Mensaje("Ingrese rango de fecha")
            Return False
        End If
        If Me.txtComprobante.Text.Trim = "" Then
            Mensaje("Ingrese Tipo de Comprobante")
            Me.txtComprobante.Focus()
            Return False
        End If
        If Me.txtPtoExpedicion.Text.Trim = "" Then
            Mensaje("Ingrese Punto de Expedicion")
            Me.txtPtoExpedicion.Focus()
            Return False
        End If
        If Me.txtSucursal.Text.Trim = "" Then
            Mensaje("Ingrese Sucursal")
            Me.txtSucursal.Focus()
            Return False
        End If
        Return True
    End Function


    Private Sub txtComprobante_TextChanged(sender As Object, e As EventArgs) Handles txtComprobante.TextChanged

    End Sub

    ''' <summary>
    ''' Doubles single quotes so a value can sit inside a quoted SQL literal, for example a'b
    ''' becomes a''b.
    ''' </summary>
    Private Function TextoSql(ByVal valor As String) As String
        Return Replace(valor, "'", "''")
    End Function

    ''' <summary>
    ''' Date bounds are inclusive and cast by SQL Server from the control's text. Sale numbers are
    ''' compared as text, so unless both sides have equal length the order is not numeric: '10'
    ''' sorts before '9'.
    ''' </summary>
    Private Sub ArmarCondicion()
        condicion = ""
        If Me.Fecha1.FechaCadena <> "" And Me.Fecha2.FechaCadena <> "" Then
            condicion = condicion & "AND V.FECHAVENTA >= CAST('" & TextoSql(Fecha1.FechaCadena) & "' AS DATETIME) AND V.FECHAVENTA <= CAST('" & TextoSql(Fecha2.FechaCadena) & "' AS DATETIME) "
        End If

        ' One-sided date cases add only the bound that was given.
        If Me.Fecha1.FechaCadena <> "" And Me.Fecha2.FechaCadena = "" Then
            condicion = condicion & "AND V.FECHAVENTA >= CAST('" & TextoSql(Fecha1.FechaCadena) & "' AS DATETIME) "
        End If

        If Me.Fecha1.FechaCadena = "" And Me.Fecha2.FechaCadena <> "" Then
            condicion = condicion & "AND V.FECHAVENTA <= CAST('" & TextoSql(Fecha2.FechaCadena) & "' AS DATETIME) "
        End If
        If Me.txtDesdeFac.Text <> "" And Me.txtHastaFac.Text <> "" Then
            condicion = condicion & "AND V.NUMVENTA >= '" & TextoSql(Me.txtDesdeFac.Text) & "' AND V.NUMVENTA <= '" & TextoSql(Me.txtHastaFac.Text) & "'  "
        End If

        ' Either number bound alone gives an open-ended range; with both empty no number clause is
        ' added.
        If Me.txtDesdeFac.Text <> "" And Me.txtHastaFac.Text = "" Then
            condicion = condicion & "AND V.NUMVENTA >= '" & TextoSql(Me.txtDesdeFac.Text) & "' "
        End If

        If Me.txtDesdeFac.Text = "" And Me.txtHastaFac.Text <> "" Then
            condicion = condicion & "AND V.NUMVENTA <= '" & TextoSql(Me.txtHastaFac.Text) & "' "
        End If
        ' SUBSTRING is 1-based: characters 1 to 3 of NUMVENTA are matched to the branch and 4 to 6
        ' to the issue point, so a number beginning 001002 matches branch 001 and issue point 002.
        condicion = condicion & " AND  SUBSTRING(NUMVENTA,4,3)  = '" & TextoSql(txtPtoExpedicion.Text.Trim) & "' "
        condicion = condicion & " AND  SUBSTRING(NUMVENTA,1,3)  = '" & TextoSql(txtSucursal.Text.Trim) & "' "
        ' Matches the typed voucher number NUMTIPOCOMPRO, while ProcesarRegistros uses the code
        ' held in txtComprobante.Tag.
        condicion = condicion & " AND  NUMTIPOCOMPRO  = '" & TextoSql(txtComprobante.Text.Trim) & "' "
    End Sub

    ''' <summary>
    ''' descripcion_rango receives the box, lblComprobante and the table and column names; its
    ''' return is shown through Mensaje. Validar_Tabla's result for the typed number is stored in
    ''' Tag, which ProcesarRegistros and both number lookups read.
    ''' </summary>
    Private Sub txtComprobante_Validated(sender As Object, e As EventArgs) Handles txtComprobante.Validated
        Mensaje(funcion.descripcion_rango(Me.txtComprobante, Me.lblComprobante, "NUMTIPOCOMPRO", "TIPOCOMPROBANTE", "DESCOMPROBANTE", EmpCodigo))
        txtComprobante.Tag = funcion.Validar_Tabla("CODCOMPROBANTE", "TIPOCOMPROBANTE", "NUMTIPOCOMPRO", txtComprobante.Text.Trim, EmpCodigo)
    End Sub

    ''' <summary>
    ''' Characters absent from StringCadena become 0 and are dropped. Enter and '*' act only if
    ''' StringCadena contains them, since otherwise they have already been zeroed.
    ''' </summary>
    Private Sub txtComprobante_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtComprobante.KeyPress
        Dim kAscii As Short = Asc(e.KeyChar) 'codigo ascii
        If InStr(StringCadena, Chr(kAscii)) = 0 Then
            kAscii = 0
        Else
            If kAscii = 13 Then 'enter
                Me.txtSucursal.Focus() 'pasamos el foco
            End If
        End If
        If kAscii = 42 Then 'asterisco
            ' Lists only vouchers with ELECTRONICO set to 1; the filter ends in CODEMPRESA = with
            ' no value written here.
            Buscar_Tabla(
"TIPOCOMPROBANTE",
"DESCOMPROBANTE",
"CODCOMPROBANTE",
"NUMTIPOCOMPRO",
"Buscar Comprobantes",
"ISNULL(ELECTRONICO,0) = 1 AND CODEMPRESA =",
"", "", "", "", "", "", "", "", "", "", "")
            ' A key of 0 means nothing was chosen, and the box, Tag and label keep their values.
            If Not Campo_clave_tablas = 0 Then
                Me.txtComprobante.Tag = Campo_clave_tablas
                Me.txtComprobante.Text = Campo_numero_tablas
                Me.lblComprobante.Text = Campo_descripcion_tablas
            End If
            ' Zeroing marks the '*' as handled so it is not typed into the box.
            kAscii = 0
        End If
        If kAscii = 0 Then e.Handled = True
    End Sub

    Private Sub txtComprobante_KeyDown(sender As Object, e As KeyEventArgs) Handles txtComprobante.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                Me.Fecha2.Focus() 'pasamos el foco
                e.Handled = True
            Case Keys.Down
                Me.txtSucursal.Focus() 'pasamos el foco
                e.Handled = True
        End Select
    End Sub

    ''' <summary>
    ''' Only a message is shown; focus still moves on. For example "01" gets the length message and
    ''' "0A1" the numeric one.
    ''' </summary>
    Private Sub txtSucursal_Validated(sender As Object, e As EventArgs) Handles txtSucursal.Validated
        If Not (txtSucursal.Text.Trim.Length = 3) Then
            Mensaje("La sucursal debe poseer 3 dígitos")
        ElseIf Not IsNumeric(txtSucursal.Text.Trim) Then
            Mensaje("La sucursal debe ser numerica")
        End If
    End Sub

    Private Sub txtSucursal_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtSucursal.KeyPress
        Dim kAscii As Short = Asc(e.KeyChar) 'codigo ascii
        If InStr(StringCadena, Chr(kAscii)) = 0 Then
            kAscii = 0
        Else
            If kAscii = 13 Then 'enter
                Me.txtPtoExpedicion.Focus() 'pasamos el foco
            End If
        End If
        If kAscii = 42 Then 'asterisco
            ' Lists the first three characters of NUMVENTA from the company's sales, with a
            ' description taken from SUCURSAL.
            Buscar_Tabla("VENTAS V JOIN SUCURSAL S ON S.CODSUCURSAL = V.CODSUCURSAL",
"ISNULL(MAX(DESSUCURSAL),'')",
"ISNULL(SUBSTRING(NUMVENTA, 1 ,3 ),'')",
"ISNULL(SUBSTRING(NUMVENTA, 1 ,3 ),'')",
"Buscar Sucursal",
"  V.CODEMPRESA =",
"ISNULL(SUBSTRING(NUMVENTA, 1 ,3 ),'')",
"", "", "", "", "", "", "", "", "", "")
            ' Only Tag and Text are filled; this box has no description label.
            If Not Campo_clave_tablas = 0 Then
                Me.txtSucursal.Tag = Campo_clave_tablas
                Me.txtSucursal.Text = Campo_numero_tablas
            End If
            kAscii = 0
        End If
        If kAscii = 0 Then e.Handled = True
    End Sub

    Private Sub txtSucursal_KeyDown(sender As Object, e As KeyEventArgs) Handles txtSucursal.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                Me.txtComprobante.Focus() 'pasamos el foco
                e.Handled = True
            Case Keys.Down
                Me.txtPtoExpedicion.Focus() 'pasamos el foco
                e.Handled = True
        End Select
    End Sub

    ''' <summary>
    ''' Same rule as the branch: exactly three characters, all numeric, reported but not enforced.
    ''' </summary>
    Private Sub txtPtoExpedicion_Validated(sender As Object, e As EventArgs) Handles txtPtoExpedicion.Validated
        If Not (txtPtoExpedicion.Text.Trim.Length = 3) Then
            Mensaje("El Punto de Expedicion debe poseer 3 dígitos")
        ElseIf Not IsNumeric(txtPtoExpedicion.Text.Trim) Then
            Mensaje("La Punto de Expedicion debe ser numerico")
        End If
    End Sub

    Private Sub txtPtoExpedicion_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtPtoExpedicion.KeyPress
        Dim kAscii As Short = Asc(e.KeyChar) 'codigo ascii
        If InStr(StringCadena, Chr(kAscii)) = 0 Then
            kAscii = 0
        Else
            If kAscii = 13 Then 'enter
                Me.txtDesdeFac.Focus() 'pasamos el foco
            End If
        End If
        If kAscii = 42 Then 'asterisco
            ' Candidates are limited to sales whose first three characters equal the current
            ' branch, so choosing the branch first narrows the issue points; an empty branch is
            ' compared with ''.
            Buscar_Tabla("VENTAS V JOIN SUCURSAL S ON S.CODSUCURSAL = V.CODSUCURSAL",
"ISNULL(MAX(DESSUCURSAL),'')",
"ISNULL(SUBSTRING(NUMVENTA, 4,3 ),'')",
"ISNULL(SUBSTRING(NUMVENTA, 4 ,3 ),'')",
"Buscar Sucursal",
"ISNULL(SUBSTRING(NUMVENTA, 1 ,3 ),'') = '" & TextoSql(txtSucursal.Text.Trim) & "' AND V.CODEMPRESA =",
"ISNULL(SUBSTRING(NUMVENTA, 4 ,3 ),'')",
"", "", "", "", "", "", "", "", "", "")
            If Not Campo_clave_tablas = 0 Then
                Me.txtPtoExpedicion.Tag = Campo_clave_tablas
                Me.txtPtoExpedicion.Text = Campo_numero_tablas
            End If
            kAscii = 0
        End If
        If kAscii = 0 Then e.Handled = True
    End Sub

    Private Sub Fecha1_TextChanged(sender As Object, e As EventArgs) Handles Fecha1.TextChanged

    End Sub

    Private Sub txtPtoExpedicion_TextChanged(sender As Object, e As EventArgs) Handles txtPtoExpedicion.TextChanged

    End Sub

    Private Sub txtDesdeFac_TextChanged(sender As Object, e As EventArgs) Handles txtDesdeFac.TextChanged

    End Sub

    Private Sub txtPtoExpedicion_KeyDown(sender As Object, e As KeyEventArgs) Handles txtPtoExpedicion.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                Me.txtSucursal.Focus() 'pasamos el foco
                e.Handled = True
            Case Keys.Down
                Me.txtDesdeFac.Focus() 'pasamos el foco
                e.Handled = True
        End Select
    End Sub

    ''' <summary>
    ''' Enter moves on to txtHastaFac, continuing the Enter order.
    ''' </summary>
    Private Sub txtDesdeFac_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtDesdeFac.KeyPress
        Dim kAscii As Short = Asc(e.KeyChar) 'codigo ascii
        If InStr(StringCadena, Chr(kAscii)) = 0 Then
            kAscii = 0
        Else
            If kAscii = 13 Then 'enter
                Me.txtHastaFac.Focus() 'pasamos el foco
            End If
        End If

        If kAscii = 42 Then 'asterisco
            ' Filters sales by txtComprobante.Tag, or by code 0 when Tag is Nothing. NUMVENTA sits
            ' in the argument slot that holds the description in the voucher lookup, so the chosen
            ' sale number comes back in Campo_descripcion_tablas.
            Buscar_Tabla("VENTAS",
                "NUMVENTA",
"CODVENTA",
"FECHAVENTA",
"FACTURA",
" CODCOMPROBANTE = " & If(Me.txtComprobante.Tag, 0) & " AND CODEMPRESA = ",
"", "", "", "", "", "", "", "", "", "", "")
            If Not Campo_clave_tablas = 0 Then
                Me.txtDesdeFac.Tag = Campo_clave_tablas
                Me.txtDesdeFac.Text = Campo_descripcion_tablas
            End If
            kAscii = 0
        End If
        If kAscii = 0 Then e.Handled = True
    End Sub

    Private Sub txtHastaFac_TextChanged(sender As Object, e As EventArgs) Handles txtHastaFac.TextChanged

    End Sub

    ''' <summary>
    ''' Enter wraps to Fecha1, so the date boxes follow the number range in the Enter order.
    ''' </summary>
    Private Sub txtHastaFac_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtHastaFac.KeyPress
        Dim kAscii As Short = Asc(e.KeyChar) 'codigo ascii
        If InStr(StringCadena, Chr(kAscii)) = 0 Then
            kAscii = 0
        Else
            If kAscii = 13 Then 'enter
                Me.Fecha1.Focus() 'pasamos el foco
            End If
        End If
        If kAscii = 42 Then 'asterisco
            ' Same lookup as txtDesdeFac, so both ends of the range come from sales of the
            ' selected voucher type.
            Buscar_Tabla("VENTAS",
                "NUMVENTA",
"CODVENTA",
"FECHAVENTA",
"FACTURA",
" CODCOMPROBANTE = " & If(Me.txtComprobante.Tag, 0) & " AND CODEMPRESA = ",
"", "", "", "", "", "", "", "", "", "", "")
            If Not Campo_clave_tablas = 0 Then
                Me.txtHastaFac.Tag = Campo_clave_tablas
                Me.txtHastaFac.Text = Campo_descripcion_tablas
            End If
            kAscii = 0
        End If
        If kAscii = 0 Then e.Handled = True
    End Sub

    Private Sub txtHastaFac_KeyDown(sender As Object, e As KeyEventArgs) Handles txtHastaFac.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                Me.txtDesdeFac.Focus() 'pasamos el foco
                e.Handled = True
            Case Keys.Down
                Me.Fecha1.Focus() 'pasamos el foco
                e.Handled = True
        End Select
    End Sub

    ''' <summary>
    ''' Up goes back to txtPtoExpedicion and Down to txtHastaFac, matching the Down ring set up by
    ''' the other KeyDown handlers.
    ''' </summary>
    Private Sub txtDesdeFac_KeyDown(sender As Object, e As KeyEventArgs) Handles txtDesdeFac.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                Me.txtPtoExpedicion.Focus() 'pasamos el foco
                e.Handled = True
            Case Keys.Down
                Me.txtHastaFac.Focus() 'pasamos el foco
                e.Handled = True
        End Select
    End Sub
End Class
End Namespace

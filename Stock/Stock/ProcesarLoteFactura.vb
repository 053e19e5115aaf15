' Lets the user choose a date range, an electronic voucher type, a three-digit branch, a
' three-digit expedition point and an optional sale-number range. It then loads the matching sales
' and passes them to VentaDE for electronic invoice processing on a background task. On load the
' form clears its fields, sets its texts and reads the window state and gradient colours from
' ElriVo.xml; on closing it writes them back. A process click runs Validaciones, then
' ArmarCondicion builds the SQL fragment held in condicion, then ProcesarRegistros queries with
' it. Arrow keys and Enter move focus around a fixed ring of fields, and '*' opens a lookup whose
' result comes back through Campo_clave_tablas and the related values.
Imports WinPopup.WinPopup
Imports System.Net.Http
Imports System.Xml
Imports System.IO
Imports sentMonedas
Imports SentVentas
Imports FacturacionElectronica

Namespace Stock
Partial Public Class ProcesarLoteFactura
    Inherits System.Windows.Forms.Form

    Dim Moneda As New Monedas
    Dim ds1, ds2 As DataSet
    Dim newRow1 As DataRow
    Dim i As Integer
    ''' <summary>
    ''' SQL filter text: rebuilt by ArmarCondicion, cleared by Limpiar and read only by
    ''' ProcesarRegistros, so it must be rebuilt just before each query.
    ''' </summary>
    Private condicion As String
    ''' <summary>
    ''' Colour names written back to ElriVo.xml by _Closing; empty until a colour changes or the
    ''' form closes.
    ''' </summary>
    Private Color1 As String
    Private Color2 As String
    ''' <summary>
    ''' Keeps the colour names in Color1 and Color2 so _Closing can write them back to ElriVo.xml.
    ''' </summary>
    Private Sub ColorChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TopLeftColor.ColorChanged, BottomRightColor.ColorChanged
        Me.Refresh()
        Color1 = TopLeftColor.Color.Name.ToString
        Color2 = BottomRightColor.Color.Name.ToString
    End Sub
    ''' <summary>
    ''' Paints the whole client area with a diagonal gradient between the two colour controls
    ''' instead of the plain background.
    ''' </summary>
    Protected Overrides Sub OnPaintBackground(ByVal e As System.Windows.Forms.PaintEventArgs)
        Dim mygBrush As Drawing.Brush
        ' LinearGradientBrush throws when the rectangle has zero width or height, as when the form
        ' is minimized. The empty Catch leaves the background unpainted in that case, and Finally
        ' disposes the brush only if it was created.
        Try
            mygBrush = New Drawing2D.LinearGradientBrush(Me.ClientRectangle, TopLeftColor.Color, BottomRightColor.Color, Drawing2D.LinearGradientMode.ForwardDiagonal)
            e.Graphics.FillRectangle(mygBrush, Me.ClientRectangle)
        Catch
        Finally
            If (Not (mygBrush) Is Nothing) Then
                mygBrush.Dispose()
            End If
        End Try
    End Sub
    ''' <summary>
    ''' A gradient depends on the form's size, so the whole form is repainted on resize rather than
    ''' only the newly exposed strip.
    ''' </summary>
    Private Sub _Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Resize
        Me.Refresh()
    End Sub

    ''' <summary>
    ''' Reads ElriVo.xml from the assembly's folder. Under configuration/Usuario, the add entry
    ''' keyed by the form name sets the window state ("1" means maximized). The keys name+"Color1"
    ''' and name+"Color2" set the gradient colours. Every add element needs both key and value
    ''' attributes.
    ''' </summary>
    Private Sub Configuraciones()

        Dim customConfigDoc As New XmlDocument
        ' With no resolver, loading the file does not fetch external DTDs or entities.
        customConfigDoc.XmlResolver = Nothing
        Dim myAssembly As System.Reflection.Assembly
        myAssembly = System.Reflection.Assembly.GetExecutingAssembly
        Dim AssemblyLocation As String = myAssembly.Location
        Dim dirName As String = AssemblyLocation

        dirName = System.IO.Path.GetDirectoryName(AssemblyLocation)
        ' The file lives beside the running assembly, not in the working directory, so it is found
        ' wherever the program is started from.
        Dim applicationPool As New FileInfo(dirName & "\" & "ElriVo.xml")
        customConfigDoc.Load(applicationPool.FullName)

        Dim nodo As XmlNode

        ' Precondition: the file must hold a configuration/Usuario element, otherwise Item returns
        ' Nothing and the loop fails. Each add element also needs key and value attributes, or
        ' GetNamedItem returns Nothing.
        For Each nodo In customConfigDoc.Item("configuration").Item("Usuario")

            If (nodo.Name = "add") Then
                If nodo.Attributes.GetNamedItem("key").Value = Me.Name.ToString Then

                    If nodo.Attributes.GetNamedItem("value").Value = "1" Then
                        Me.WindowState = FormWindowState.Maximized
                    Else
                        Me.WindowState = FormWindowState.Normal
                    End If
                End If

                If nodo.Attributes.GetNamedItem("key").Value = Me.Name.ToString + "Color1" Then

                    Me.TopLeftColor.Color = Color.FromName(nodo.Attributes.GetNamedItem("value").Value.ToString)
                End If

                If nodo.Attributes.GetNamedItem("key").Value = Me.Name.ToString + "Color2" Then
                    Me.BottomRightColor.Color = Color.FromName(nodo.Attributes.GetNamedItem("value").Value.ToString)
                End If
            End If

        Next
    End Sub
    ''' <summary>
    ''' Mirrors Configuraciones: it loads the same file, updates the matching add entries in place
    ''' and saves. It only changes entries that already exist and never adds one, so a form with no
    ''' entries keeps no settings.
    ''' </summary>
    Private Sub _Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles MyBase.Closing
        ' Read again here so the saved names are current even if ColorChanged never fired during
        ' this session.
        Color1 = TopLeftColor.Color.Name.ToString
        Color2 = BottomRightColor.Color.Name.ToString
        Dim customConfigDoc As New XmlDocument
        customConfigDoc.XmlResolver = Nothing
        Dim myAssembly As System.Reflection.Assembly
        myAssembly = System.Reflection.Assembly.GetExecutingAssembly
        Dim AssemblyLocation As String = myAssembly.Location
        Dim dirName As String = AssemblyLocation

        dirName = System.IO.Path.GetDirectoryName(AssemblyLocation)
        Dim applicationPool As New FileInfo(dirName & "\" & "ElriVo.xml")
        customConfigDoc.Load(applicationPool.FullName)

        Dim nodo As XmlNode
        For Each nodo In customConfigDoc.Item("configuration").Item("Usuario")
            If (nodo.Name = "add") Then
                If nodo.Attributes.GetNamedItem("key").Value = Me.Name.ToString Then
                    ' Only Maximized is stored as "1"; Normal and Minimized both become "0", so a
                    ' form closed while minimized reopens Normal.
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
        customConfigDoc.Save(applicationPool.FullName)
    End Sub


    ''' <summary>
    ''' Attached to the form's KeyPress in Texto; Escape (code 27) closes the form, which triggers
    ''' _Closing and its settings save.
    ''' </summary>
    Private Sub Salir(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        Dim key_ascci As Short = Asc(e.KeyChar)
        If key_ascci = 27 Then
            Me.Close()
        End If

    End Sub
    ''' <summary>
    ''' Resets every criterion and the condition. ResetText clears the date controls, then both are
    ''' set to today's short date, so the default range is a single day with today as both start and
    ''' end.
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
        AddHandler KeyPress, AddressOf Me.Salir
    End Sub

    ''' <summary>
    ''' Limpiar runs before Configuraciones, so the stored window state and colours are applied to a
    ''' form that already holds cleared fields.
    ''' </summary>
    Private Sub _Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        AsignarEventos(Me)

        Limpiar()
        Texto()
        Configuraciones()
    End Sub

    ''' <summary>
    ''' ArmarCondicion runs only after Validaciones passes, so condicion is never built from an
    ''' incomplete set of criteria.
    ''' </summary>
    Private Sub cmdProcesar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdProcesar.Click
        If Validaciones() = True Then
            ArmarCondicion()
            ProcesarRegistros()
        End If
    End Sub

    ''' <summary>
    ''' Queries the sales with condicion and asks for confirmation, showing the row count, e.g. 12
    ''' gives "Se procesaran 12 comprobantes". On Yes the table is handed to VentaDE on a task that
    ''' is started but never awaited. The form stays usable, and no result or error from the task
    ''' comes back here.
    ''' </summary>
    Private Sub ProcesarRegistros()
        Dim textoMensaje As String
        Dim th As Threading.Tasks.Task
        Dim oVta As New SentVentas.Ventas
        Dim tabla As DataTable
        tabla = oVta.VentasElectronicasPorPeriodo(condicion, EmpCodigo)
        If MsgBox("Se procesaran " & tabla.Rows.Count & " comprobantes, desea continuar?", vbYesNo + vbInformation, "Facturacion Electronica") = vbYes Then
            textoMensaje = "Procesando envío a la SET..."
            Mensaje(textoMensaje)

            Dim oVtaDe As New VentaDE(EmpCodigo)
            ' txtSucursal.Text and txtComprobante.Tag are read here, on the form's thread, before
            ' the task is created. The Tag is the CODCOMPROBANTE set by txtComprobante_Validated or
            ' the '*' lookup.
            Dim sucursal As String = txtSucursal.Text.Trim
            Dim codComprobante As Object = txtComprobante.Tag
            ' The lambda captures tabla, sucursal and codComprobante as they are now. Later edits
            ' to the form do not change the batch already started; the last two arguments pass
            ' fixed values.
            th = New Threading.Tasks.Task(Sub() oVtaDe.ProcesarFacturaElectronicaAsincrono(tabla, sucursal, codComprobante, False, "", CType(0, VentaDE.FormaDeEnvío)))
            th.Start()
        Else
            Return
        End If
    End Sub

    ''' <summary>
    ''' Splits dt into tables of at most maxRowCount rows and empties dt while doing so, so the
    ''' caller's table is consumed. Each full chunk takes rows maxRowCount-1 down to 0, so chunk
    ''' rows are in reverse order. Example: 250 rows with 100 gives topIndex 2, then chunks of 100,
    ''' 100 and 50. With 200 rows, the third pass finds 0 rows and adds an empty copy.
    ''' </summary>
    Private Function SplitDataTable(dt As DataTable, maxRowCount As Integer) As DataTable()
        Dim lstDataTable As New List(Of DataTable)
        Dim topIndex As Integer = Math.Floor(dt.Rows.Count / maxRowCount)

        For i As Integer = 0 To topIndex
            If dt.Rows.Count >= maxRowCount Then
                Dim chunkTable = dt.Clone()
                ' Counting down keeps index j valid after RemoveAt; counting up would skip rows as
                ' later rows shift down.
                For j As Integer = maxRowCount - 1 To 0 Step -1
                    chunkTable.ImportRow(dt.Rows(j))
                    dt.Rows.RemoveAt(j)
                Next
                lstDataTable.Add(chunkTable.Copy())
            Else
                lstDataTable.Add(dt.Copy())
            End If
        Next
        Return lstDataTable.ToArray()
    End Function

    Private Sub cmdLimpiar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdLimpiar.Click
        Limpiar()
    End Sub

    ''' <summary>
    ''' Part of the focus ring Fecha1, Fecha2, txtComprobante, txtSucursal, txtPtoExpedicion,
    ''' txtDesdeFac, txtHastaFac and back to Fecha1.
    ''' </summary>
    Private Sub Fecha1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Fecha1.KeyPress
        Dim key_ascci As Short

        key_ascci = Asc(e.KeyChar) 'convierte texto presionado en codigo ascci
        If key_ascci = 13 Then 'si presiona enter
            Fecha2.Focus()
        End If
        If key_ascci = 42 Then 'si  presiona multiplicacion
            Mensaje(Fecha1.Mensaje)
        End If

    End Sub

    ''' <summary>
    ''' Enter here leaves the ring for the process button, while the Down arrow continues to
    ''' txtComprobante.
    ''' </summary>
    Private Sub Fecha2_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Fecha2.KeyPress
        Dim key_ascci As Short
        'convierte texto presionado en codigo ascci
        key_ascci = Asc(e.KeyChar)
        'si presiona enter
        If key_ascci = 13 Then cmdProcesar.Focus()
        'si  presiona multiplicacion
        If key_ascci = 42 Then
            Mensaje(Fecha2.Mensaje)
        End If

    End Sub

    Private Sub Fecha1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Fecha1.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                Me.txtHastaFac.Focus()
                e.Handled = True
            Case Keys.Down
                Me.Fecha2.Focus()
                e.Handled = True
        End Select
    End Sub

    Private Sub Fecha2_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Fecha2.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                Me.Fecha1.Focus()
                e.Handled = True
            Case Keys.Down
                Me.txtComprobante.Focus()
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
    ''' Checks the fields in a fixed order: the dates, then the voucher type, the expedition point
    ''' and the branch. On the first failure it shows a message, focuses that field and returns
    ''' False. It checks for empty fields only; the three-digit rule is only reported by the
    ''' Validated handlers and does not stop processing.
    ''' </summary>
    Public Function Validaciones() As Boolean

        If Fecha1.FechaCadena <> "" And _
         Fecha2.FechaCadena <> "" Then

            ' Equal dates pass, so a one-day range such as today to today is valid.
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
    Private Sub txtComprobante_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtComprobante.TextChanged

    End Sub

    ''' <summary>
    ''' Every fragment starts with AND so the whole string can follow an existing condition. Quotes
    ''' in typed text are doubled. Because Validaciones requires both dates, only the first date
    ''' branch is reached from cmdProcesar_Click.
    ''' </summary>
    Private Sub ArmarCondicion()
        condicion = ""

        If Fecha1.FechaCadena <> "" And _
           Fecha2.FechaCadena <> "" Then
            condicion = condicion & "AND V.FECHAVENTA >= CAST('" & Fecha1.FechaCadena & "' AS DATETIME) AND V.FECHAVENTA <= CAST('" & Fecha2.FechaCadena & "' AS DATETIME) "
        End If

        If Fecha1.FechaCadena <> "" And _
               Fecha2.FechaCadena = "" Then
            condicion = condicion & "AND V.FECHAVENTA >= CAST('" & Fecha1.FechaCadena & "' AS DATETIME) "
        End If

        If Fecha1.FechaCadena = "" And _
               Fecha2.FechaCadena <> "" Then
            condicion = condicion & "AND V.FECHAVENTA <= CAST('" & Fecha2.FechaCadena & "' AS DATETIME) "
        End If

        If txtDesdeFac.Text <> "" And _
               txtHastaFac.Text <> "" Then
            ' NUMVENTA is compared as text, so the range is lexicographic: '10' sorts before '9'
            ' unless both values have the same width.
            condicion = condicion & "AND V.NUMVENTA >= '" & txtDesdeFac.Text.Replace("'", "''") & "' AND V.NUMVENTA <= '" & txtHastaFac.Text.Replace("'", "''") & "'  "
        End If

        If txtDesdeFac.Text <> "" And _
               txtHastaFac.Text = "" Then
            condicion = condicion & "AND V.NUMVENTA >= '" & txtDesdeFac.Text.Replace("'", "''") & "' "
        End If

        If txtDesdeFac.Text = "" And _
               txtHastaFac.Text <> "" Then
            condicion = condicion & "AND V.NUMVENTA <= '" & txtHastaFac.Text.Replace("'", "''") & "' "
        End If

        ' The expedition point is characters 4 to 6 of NUMVENTA and the branch is characters 1 to
        ' 3. For example, a NUMVENTA starting 001002 matches branch 001 and point 002.
        condicion = condicion & " AND  SUBSTRING(NUMVENTA,4,3)  = '" & txtPtoExpedicion.Text.Trim.Replace("'", "''") & "' "
        condicion = condicion & " AND  SUBSTRING(NUMVENTA,1,3)  = '" & txtSucursal.Text.Trim.Replace("'", "''") & "' "
        condicion = condicion & " AND  NUMTIPOCOMPRO  = '" & txtComprobante.Text.Trim.Replace("'", "''") & "' "
    End Sub


    ''' <summary>
    ''' Shows the voucher description in lblComprobante and stores the CODCOMPROBANTE found for the
    ''' typed NUMTIPOCOMPRO in Tag. The invoice lookups and ProcesarRegistros read that Tag, so the
    ''' field must be validated after typing before those see the new code.
    ''' </summary>
    Private Sub txtComprobante_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtComprobante.Validated
        Mensaje(funcion.descripcion_rango(txtComprobante, lblComprobante, "NUMTIPOCOMPRO", "TIPOCOMPROBANTE", "DESCOMPROBANTE", EmpCodigo))
        txtComprobante.Tag = funcion.Validar_Tabla("CODCOMPROBANTE", "TIPOCOMPROBANTE", "NUMTIPOCOMPRO", txtComprobante.Text.Trim, EmpCodigo)
    End Sub

    Private Sub txtComprobante_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtComprobante.KeyPress
        Dim key_ascci As Short

        'convierte texto presionado en codigo ascci
        key_ascci = Asc(e.KeyChar)

        'si caracter es valido
        If InStr(StringCadena, Chr(key_ascci)) = 0 Then
            key_ascci = 0
        Else
            'si presiona enter
            If key_ascci = 13 Then Me.txtSucursal.Focus()
        End If

        'si  presiona multiplicacion
        If key_ascci = 42 Then
            ' The filter limits the list to electronic voucher types and ends with an open
            ' 'CODEMPRESA =' comparison, like every lookup on this form.
            Buscar_Tabla("TIPOCOMPROBANTE", "DESCOMPROBANTE", "CODCOMPROBANTE", "NUMTIPOCOMPRO", "Buscar Comprobantes", "ISNULL(ELECTRONICO,0) = 1 AND CODEMPRESA =", "", "", "", "", "", "", "", "", "", "", "")
            ' A nonzero Campo_clave_tablas counts as a pick; on zero the field keeps what it had.
            If Campo_clave_tablas <> 0 Then
                txtComprobante.Tag = Campo_clave_tablas
                txtComprobante.Text = Campo_numero_tablas
                lblComprobante.Text = Campo_descripcion_tablas
            End If
            ' The '*' itself is cancelled so it never lands in the text box.
            key_ascci = 0
        End If

        'anula el caracter
        If key_ascci = 0 Then e.Handled = True

    End Sub

    Private Sub txtComprobante_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtComprobante.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                Me.Fecha2.Focus()
                e.Handled = True
            Case Keys.Down
                Me.txtSucursal.Focus()
                e.Handled = True
        End Select
    End Sub

    Private Sub txtSucursal_Validated(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtSucursal.Validated
        ' Length is checked first, so "12" reports the three-digit rule and "ab1" reports that it
        ' must be numeric. Either message leaves focus free to move on.
        If (txtSucursal.Text.Trim.Length <> 3) Then
            Mensaje("La sucursal debe poseer 3 dígitos")
        ElseIf (Not IsNumeric(txtSucursal.Text.Trim)) Then
            Mensaje("La sucursal debe ser numerica")
        End If
    End Sub

    Private Sub txtSucursal_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtSucursal.KeyPress
        Dim key_ascci As Short

        'convierte texto presionado en codigo ascci
        key_ascci = Asc(e.KeyChar)

        'si caracter es valido
        If InStr(StringCadena, Chr(key_ascci)) = 0 Then
            key_ascci = 0
        Else
            'si presiona enter
            If key_ascci = 13 Then Me.txtPtoExpedicion.Focus()

        End If

        'si  presiona multiplicacion
        If key_ascci = 42 Then
            ' Lists the distinct first three characters of NUMVENTA from the sales joined to their
            ' branches, giving branch codes that already appear on sales.
            Buscar_Tabla("VENTAS V JOIN SUCURSAL S ON S.CODSUCURSAL = V.CODSUCURSAL", "ISNULL(MAX(DESSUCURSAL),'')", _
                         "ISNULL(SUBSTRING(NUMVENTA, 1 ,3 ),'')", "ISNULL(SUBSTRING(NUMVENTA, 1 ,3 ),'')", "Buscar Sucursal", "  V.CODEMPRESA =", _
                         "ISNULL(SUBSTRING(NUMVENTA, 1 ,3 ),'')", "", "", "", "", "", "", "", "", "", "")
            If Campo_clave_tablas <> 0 Then
                txtSucursal.Tag = Campo_clave_tablas
                txtSucursal.Text = Campo_numero_tablas
            End If
            key_ascci = 0
        End If

        'anula el caracter
        If key_ascci = 0 Then e.Handled = True

    End Sub

    Private Sub txtSucursal_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtSucursal.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                Me.txtComprobante.Focus()
                e.Handled = True
            Case Keys.Down
                Me.txtPtoExpedicion.Focus()
                e.Handled = True
        End Select
    End Sub

    Private Sub txtPtoExpedicion_Validated(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtPtoExpedicion.Validated
        If (txtPtoExpedicion.Text.Trim.Length <> 3) Then
            Mensaje("El Punto de Expedicion debe poseer 3 dígitos")
        ElseIf (Not IsNumeric(txtPtoExpedicion.Text.Trim)) Then
            Mensaje("La Punto de Expedicion debe ser numerico")
        End If
    End Sub

    Private Sub txtPtoExpedicion_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtPtoExpedicion.KeyPress
        Dim key_ascci As Short

        'convierte texto presionado en codigo ascci
        key_ascci = Asc(e.KeyChar)

        'si caracter es valido
        If InStr(StringCadena, Chr(key_ascci)) = 0 Then
            key_ascci = 0
        Else

            'si presiona enter
            If key_ascci = 13 Then Me.txtDesdeFac.Focus()

        End If
        'si  presiona multiplicacion
        If key_ascci = 42 Then
            ' The list is filtered by the branch currently in txtSucursal. With the branch empty,
            ' only sales whose first three characters are empty match, so the branch should be
            ' filled first.
            Buscar_Tabla("VENTAS V JOIN SUCURSAL S ON S.CODSUCURSAL = V.CODSUCURSAL", "ISNULL(MAX(DESSUCURSAL),'')", _
                         "ISNULL(SUBSTRING(NUMVENTA, 4,3 ),'')", "ISNULL(SUBSTRING(NUMVENTA, 4 ,3 ),'')", "Buscar Sucursal", "ISNULL(SUBSTRING(NUMVENTA, 1 ,3 ),'') = '" + Me.txtSucursal.Text.Trim.Replace("'", "''") + "' AND V.CODEMPRESA =", _
                         "ISNULL(SUBSTRING(NUMVENTA, 4 ,3 ),'')", "", "", "", "", "", "", "", "", "", "")

            If Campo_clave_tablas <> 0 Then
                txtPtoExpedicion.Tag = Campo_clave_tablas
                txtPtoExpedicion.Text = Campo_numero_tablas
            End If
            key_ascci = 0
        End If

        'anula el caracter
        If key_ascci = 0 Then e.Handled = True

    End Sub


    Private Sub Fecha1_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Fecha1.TextChanged

    End Sub

    Private Sub txtPtoExpedicion_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtPtoExpedicion.TextChanged

    End Sub

    Private Sub txtDesdeFac_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtDesdeFac.TextChanged

    End Sub

    Private Sub txtPtoExpedicion_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtPtoExpedicion.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                Me.txtSucursal.Focus()
                e.Handled = True
            Case Keys.Down
                Me.txtDesdeFac.Focus()
                e.Handled = True
        End Select
    End Sub

    Private Sub txtDesdeFac_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtDesdeFac.KeyPress
        Dim key_ascci As Short

        'convierte texto presionado en codigo ascci
        key_ascci = Asc(e.KeyChar)

        'si caracter es valido
        If InStr(StringCadena, Chr(key_ascci)) = 0 Then
            key_ascci = 0
        Else
            'si presiona enter
            If key_ascci = 13 Then Me.txtHastaFac.Focus()
        End If

        'si  presiona multiplicacion
        If key_ascci = 42 Then
            ' An invoice lookup needs the voucher type's CODCOMPROBANTE, which is set only by
            ' txtComprobante_Validated or the '*' lookup there.
            If txtComprobante.Tag Is Nothing OrElse txtComprobante.Tag.ToString.Trim = "" Then
                Mensaje("Ingrese Tipo de Comprobante")
            Else
                ' Tag is joined into the filter without quotes, so it is used as a number.
                ' NUMVENTA goes in the second column slot, the one whose result the voucher lookup
                ' shows as the description.
                Buscar_Tabla("VENTAS", "NUMVENTA", "CODVENTA", "FECHAVENTA", "FACTURA", " CODCOMPROBANTE = " & Me.txtComprobante.Tag & " AND CODEMPRESA = ", "", "", "", "", "", "", "", "", "", "", "")
                If Campo_clave_tablas <> 0 Then

                    txtDesdeFac.Tag = Campo_clave_tablas
                    ' The box gets the description value, i.e. NUMVENTA, because ArmarCondicion
                    ' compares NUMVENTA with this text; the CODVENTA key goes to Tag.
                    txtDesdeFac.Text = Campo_descripcion_tablas
                End If
            End If
            key_ascci = 0
        End If

        'anula el caracter
        If key_ascci = 0 Then e.Handled = True
    End Sub

    Private Sub txtHastaFac_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtHastaFac.TextChanged

    End Sub

    Private Sub txtHastaFac_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtHastaFac.KeyPress
        Dim key_ascci As Short

        'convierte texto presionado en codigo ascci
        key_ascci = Asc(e.KeyChar)

        'si caracter es valido
        If InStr(StringCadena, Chr(key_ascci)) = 0 Then
            key_ascci = 0
        Else
            'si presiona enter
            If key_ascci = 13 Then Me.Fecha1.Focus()
        End If


        'si  presiona multiplicacion
        If key_ascci = 42 Then
            If txtComprobante.Tag Is Nothing OrElse txtComprobante.Tag.ToString.Trim = "" Then
                Mensaje("Ingrese Tipo de Comprobante")
            Else
                ' Same lookup as txtDesdeFac; the chosen NUMVENTA becomes the upper bound that
                ' ArmarCondicion uses.
                Buscar_Tabla("VENTAS", "NUMVENTA", "CODVENTA", "FECHAVENTA", "FACTURA", " CODCOMPROBANTE = " & Me.txtComprobante.Tag & " AND CODEMPRESA = ", "", "", "", "", "", "", "", "", "", "", "")
                If Campo_clave_tablas <> 0 Then

                    txtHastaFac.Tag = Campo_clave_tablas
                    txtHastaFac.Text = Campo_descripcion_tablas
                End If
            End If
            key_ascci = 0
        End If

        'anula el caracter
        If key_ascci = 0 Then e.Handled = True
    End Sub

    ''' <summary>
    ''' Down wraps to Fecha1 and Up on Fecha1 goes to txtHastaFac, so the arrow keys cycle in both
    ''' directions.
    ''' </summary>
    Private Sub txtHastaFac_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtHastaFac.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                Me.txtDesdeFac.Focus()
                e.Handled = True
            Case Keys.Down
                Me.Fecha1.Focus()
                e.Handled = True
        End Select
    End Sub

    Private Sub txtDesdeFac_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtDesdeFac.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                Me.txtPtoExpedicion.Focus()
                e.Handled = True
            Case Keys.Down
                Me.txtHastaFac.Focus()
                e.Handled = True
        End Select
    End Sub
End Class
End Namespace

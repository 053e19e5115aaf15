' This form picks a batch of electronic sales records and hands them to the remission-note sender
' on a background task. The user filters by date range, number range, branch, dispatch point and
' voucher type. On load, AsignarEventos, Limpiar, Texto and Configuraciones run in that order, so
' the window state and gradient colours saved in ElriVo.xml replace the designer defaults, and
' _Closing writes them back to the same file. On Process, Validaciones gates ArmarCondicion, which
' builds the shared condicion text that ProcesarRegistros passes to the sales query. Key handlers
' move focus around a ring of fields, and the asterisk key opens lookups that fill both the text
' and the Tag of a box.
Imports System.IO
Imports System.Reflection
Imports System.Xml
Imports System.ComponentModel
Imports sentMonedas
Imports SentVentas
Imports FacturacionElectronica
Imports WinPopup
Imports sentNotas = sentNotaRemision
Imports System.Data.DataSet


Namespace Stock
Partial Public Class ProcesarLoteRemision

    Dim Moneda As New Monedas
    Dim ds1, ds2 As DataSet
    Dim newRow1 As DataRow
    Dim i As Integer
    ''' <summary>
    ''' Holds the SQL filter as a run of fragments that each begin with AND. ArmarCondicion builds
    ''' it, ProcesarRegistros reads it, and Limpiar empties it.
    ''' </summary>
    Dim condicion As String
    ''' <summary>
    ''' Color1 and Color2 hold the gradient colours as name strings, the form in which _Closing
    ''' writes them to ElriVo.xml.
    ''' </summary>
    Private Color1 As String
    Private Color2 As String

#Region "Propiedades"
#Region "Colores"
    ''' <summary>
    ''' One handler serves both colour pickers. Refresh forces OnPaintBackground to redraw with the
    ''' new pair before the names are stored.
    ''' </summary>
    Private Sub ColorChanged(ByVal sender As Object, _
   ByVal e As System.EventArgs) Handles BottomRightColor.ColorChanged, _
   TopLeftColor.ColorChanged
        Me.Refresh()
        Color1 = TopLeftColor.Color.Name.ToString
        Color2 = BottomRightColor.Color.Name.ToString
    End Sub

    ''' <summary>
    ''' Paints the whole client area with a diagonal gradient from the top-left colour to the
    ''' bottom-right colour. The Using block disposes the brush after each paint, and any exception
    ''' thrown by FillRectangle is swallowed so painting continues.
    ''' </summary>
    Protected Overrides Sub OnPaintBackground(ByVal e As _
         System.Windows.Forms.PaintEventArgs)

        Using brush As _
         Drawing.Brush = _
            New System.Drawing.Drawing2D.LinearGradientBrush( _
                  Me.ClientRectangle, _
                  TopLeftColor.Color, _
                  BottomRightColor.Color, _
                  Drawing2D.LinearGradientMode.ForwardDiagonal)
            Try
                e.Graphics.FillRectangle(brush, Me.ClientRectangle)
            Catch
            End Try
        End Using

    End Sub

#End Region

    ''' <summary>
    ''' The gradient is sized to ClientRectangle, so a resize needs a full repaint. Without it the
    ''' newly exposed area would not match the stretched gradient.
    ''' </summary>
    Private Sub _Resize(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Resize
        Me.Refresh()
    End Sub

    ''' <summary>
    ''' Reads ElriVo.xml from the assembly's folder and needs the path configuration/Usuario, or
    ''' Load and Item throw. Each add entry must have key and value attributes. Keys are built from
    ''' Me.Name, so renaming the form makes its saved settings unreachable. A missing key leaves the
    ''' designer value in place.
    ''' </summary>
    Private Sub Configuraciones()

        Dim Ensamb As [Assembly] = [Assembly].GetExecutingAssembly()
        Dim Carpeta As String = Ensamb.Location
        Dim CarpetaRaiz As String = Carpeta
        CarpetaRaiz = Path.GetDirectoryName(Carpeta)

        Dim Archivo As New System.IO.FileInfo(CarpetaRaiz + "\ElriVo.xml")
        Dim Doc As New XmlDocument

        Doc.Load(Archivo.FullName)
        Dim LosElementos As XmlNode

        For Each LosElementos In Doc.Item("configuration").Item("Usuario")

            If LosElementos.Name = "add" Then
                ' The entry whose key is exactly the form name holds the window state: "1"
                ' maximizes the window, and any other value gives Normal.
                If LosElementos.Attributes.GetNamedItem("key").Value = Me.Name.ToString Then
                    If LosElementos.Attributes.GetNamedItem("value").Value = "1" Then
                        Me.WindowState = FormWindowState.Maximized
                    Else
                        Me.WindowState = FormWindowState.Normal
                    End If
                End If
                ' Colour keys are the form name plus "Color1" or "Color2". Color.FromName turns a
                ' stored name such as one written by _Closing back into a Color.
                If LosElementos.Attributes.GetNamedItem("key").Value = Me.Name.ToString & "Color1" Then
                    TopLeftColor.Color = Color.FromName(LosElementos.Attributes.GetNamedItem("value").Value.ToString)
                End If
                If LosElementos.Attributes.GetNamedItem("key").Value = Me.Name.ToString & "Color2" Then
                    BottomRightColor.Color = Color.FromName(LosElementos.Attributes.GetNamedItem("value").Value.ToString)
                End If
            End If
        Next

    End Sub

    ''' <summary>
    ''' Runs on every close and rewrites only the add entries that already exist under
    ''' configuration/Usuario. A key missing from the file is not created, so that setting is not
    ''' kept. The colour names are refreshed from the pickers first, so the file gets the current
    ''' colours even if ColorChanged never fired.
    ''' </summary>
    Private Sub _Closing(ByVal sender As Object, ByVal e As CancelEventArgs) Handles MyBase.Closing
        Color1 = TopLeftColor.Color.Name.ToString
        Color2 = BottomRightColor.Color.Name.ToString

        Dim Ensamb As [Assembly] = [Assembly].GetExecutingAssembly()
        Dim Carpeta As String = Ensamb.Location
        Dim CarpetaRaiz As String = Carpeta
        CarpetaRaiz = Path.GetDirectoryName(Carpeta)

        Dim Archivo As New System.IO.FileInfo(CarpetaRaiz + "\ElriVo.xml")
        Dim Doc As New XmlDocument

        Doc.Load(Archivo.FullName)
        Dim LosElementos As XmlNode

        For Each LosElementos In Doc.Item("configuration").Item("Usuario")

            If LosElementos.Name = "add" Then
                ' Only two states are recorded: Maximized is saved as "1", and both Normal and
                ' Minimized are saved as "0".
                If LosElementos.Attributes.GetNamedItem("key").Value = Me.Name.ToString Then
                    If Me.WindowState = FormWindowState.Maximized Then
                        LosElementos.Attributes.GetNamedItem("value").Value = "1"
                    Else
                        LosElementos.Attributes.GetNamedItem("value").Value = "0"
                    End If
                End If
                If LosElementos.Attributes.GetNamedItem("key").Value = Me.Name.ToString & "Color1" Then
                    LosElementos.Attributes.GetNamedItem("value").Value = Color1
                End If
                If LosElementos.Attributes.GetNamedItem("key").Value = Me.Name.ToString & "Color2" Then
                    LosElementos.Attributes.GetNamedItem("value").Value = Color2
                End If
            End If
        Next
        ' Saves the whole document back to the same path it was loaded from. Load and Save on the
        ' same FileInfo keep the other entries in the file as they were.
        Doc.Save(Archivo.FullName)
    End Sub

    ''' <summary>
    ''' Texto attaches this handler with AddHandler instead of a Handles clause. Key code 27 is
    ''' Escape, so pressing Escape closes the form.
    ''' </summary>
    Private Sub Salir(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        Dim TeclaAscci As Int16
        TeclaAscci = Asc(e.KeyChar)
        If TeclaAscci = 27 Then
            Close()
        End If
    End Sub

    ''' <summary>
    ''' Both date boxes are cleared with ResetText and then set to today's short date, so a fresh
    ''' form passes the date checks with a one-day range. The number range, branch, dispatch point
    ''' and voucher are left empty.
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
        chk_ConFactura.Checked = False
        chkCorreo.Checked = False
    End Sub

    ''' <summary>
    ''' Sets the label captions and tooltips and wires the Escape handler. Because AddHandler adds
    ''' one more subscription on every call, calling this more than once would run Salir repeatedly
    ''' per key.
    ''' </summary>
    Private Sub Texto()
        Label5.Text = "Desde Fecha"
        Label6.Text = "Hasta Fecha"
        cmdLimpiar.Text = "&Limpiar"
        Me.Tool1.SetToolTip(cmdProcesar, "Procesa las Notas de Remision electrónicas en el periodo de tiempo asignado")
        Me.Tool1.SetToolTip(cmdLimpiar, "Limpia los criterios del proceso")
        AddHandler KeyPress, AddressOf Salir
    End Sub

    Private Sub _Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        AsignarEventos(Me)
        Limpiar()
        Texto()
        ' Configuraciones runs last, so the saved window state and colours replace anything set
        ' earlier in the load.
        Configuraciones()
    End Sub
#End Region

    ''' <summary>
    ''' ArmarCondicion must run before ProcesarRegistros because the query reads the condicion
    ''' field. Validaciones stops both if any required field is empty or the dates are reversed.
    ''' </summary>
    Private Sub cmdProcesar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdProcesar.Click
        If Validaciones() Then
            ArmarCondicion()
            ProcesarRegistros()
        End If
    End Sub

    ''' <summary>
    ''' The matching sales are fetched on the form's thread with the company code. Their count is
    ''' shown for confirmation, and answering No returns before any sending object is created.
    ''' </summary>
    Private Sub ProcesarRegistros()

        Dim dt As DataTable
        Dim sventas As New SentVentas.Ventas
        dt = sventas.VentasElectronicasPorPeriodo(condicion, EmpCodigo)

        If MsgBox("Se procesaran " & dt.Rows.Count & " comprobantes, desea continuar?", MsgBoxStyle.Information + MsgBoxStyle.YesNo, "Facturacion Electronica") = MsgBoxResult.No Then
            Exit Sub
        End If


        Dim strMensaje As String = "Procesando envío a la SET..."
        ' The progress message is shown before the task starts, and nothing in this form replaces
        ' it when the sending ends.
        Mensaje(strMensaje)

        Dim sNotaRemision As New sentNotas.sentNotaRemision
        Dim NotaRemisionDE As FacturacionElectronica.NotaRemisionDE
        ' The sender is built with the company code, so it works for the same company whose sales
        ' were just queried.
        NotaRemisionDE = New FacturacionElectronica.NotaRemisionDE(EmpCodigo)

        ' The task is started and never awaited, so this method returns at once and no result or
        ' exception from the sending comes back to this form. txtComprobante.Tag carries the
        ' voucher key set by validation or lookup, not the typed number. The boxes are read here,
        ' on the form's thread, before the task is created.
        Dim sucursal As String = txtSucursal.Text.Trim()
        Dim codComprobante As Object = txtComprobante.Tag
        Dim conFactura As Boolean = chk_ConFactura.Checked
        ' Besides the captured values, the call always receives False and an empty string as its
        ' last two arguments.
        Dim taskA As New Task(Sub() NotaRemisionDE.ProcesarNotaRemisionElectronicaAsincrono(dt, sucursal, codComprobante, conFactura, False, ""))
        taskA.Start()

        Return
    End Sub

    ''' <summary>
    ''' Cuts dt into tables of at most maxRowCount rows and removes the moved rows from the caller's
    ''' dt. Example: 25 rows with a limit of 10 gives a dtCount of 2 and tables of 10, 10 and 5
    ''' rows, leaving 5 rows in dt. With exactly 20 rows, the second pass finds 10, which is not
    ''' more than 10, so it returns two tables. An empty dt returns one empty table. maxRowCount
    ''' must be positive, because zero makes the division infinite or NaN and CInt throws.
    ''' </summary>
    Private Function SplitDataTable(dt As DataTable, maxRowCount As Integer) As DataTable()

        Dim resultDt As New List(Of DataTable)
        Dim dtCount As Integer = CInt(Math.Floor(dt.Rows.Count / maxRowCount))
        For index = 0 To dtCount

            If dt.Rows.Count > maxRowCount Then
                Dim newDt As DataTable = dt.Clone()
                'transfer rows from the original datatable to new one
                For rowIndex = maxRowCount - 1 To 0 Step -1
                    newDt.ImportRow(dt.Rows(rowIndex))
                    dt.Rows.RemoveAt(rowIndex)
                Next
                ' Each chunk and the final remainder are added as copies, so the returned tables
                ' are detached from dt and from each other.
                resultDt.Add(newDt.Copy())
            Else
                resultDt.Add(dt.Copy())
                Exit For
            End If

        Next

        Return resultDt.ToArray()
    End Function

    Private Sub cmdLimpiar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdLimpiar.Click
        Limpiar()
    End Sub

    ''' <summary>
    ''' Enter moves to the second date. An asterisk shows the date control's own message text
    ''' instead of typing.
    ''' </summary>
    Private Sub Fecha1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Fecha1.KeyPress
        Dim TeclaAscci As Int16
        TeclaAscci = Asc(e.KeyChar)

        If TeclaAscci = 13 Then Fecha2.Focus()


        If TeclaAscci = 42 Then
            Mensaje(Fecha1.Mensaje)
        End If
    End Sub

    Private Sub Fecha2_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Fecha2.KeyPress
        Dim TeclaAscci As Int16
        TeclaAscci = Asc(e.KeyChar)
        If TeclaAscci = 13 Then cmdProcesar.Focus()
        If TeclaAscci = 42 Then
            Mensaje(Fecha2.Mensaje)
        End If
    End Sub

    ''' <summary>
    ''' Up and Down arrows walk a ring: Fecha1, Fecha2, txtComprobante, txtSucursal,
    ''' txtPtoExpedicion, txtDesdeFac, txtHastaFac, then back to Fecha1. Enter follows the same
    ''' order, except that it goes from Fecha2 to the Process button.
    ''' </summary>
    Private Sub Fecha1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Fecha1.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                txtHastaFac.Focus()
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
                txtComprobante.Focus()
                e.Handled = True
        End Select
    End Sub

    ''' <summary>
    ''' After a date is left, its control's message is shown, so a feedback text from the date
    ''' control reaches the user.
    ''' </summary>
    Private Sub Fecha1_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Fecha1.Validated
        Mensaje(Fecha1.Mensaje)
    End Sub

    Private Sub Fecha2_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Fecha2.Validated
        Mensaje(Fecha2.Mensaje)
    End Sub

    ''' <summary>
    ''' Checks run in a fixed order, and the first failure shows its message, focuses the field and
    ''' returns False. The order is: both dates present with Fecha2 not earlier than Fecha1 (equal
    ''' dates pass), then voucher, dispatch point and branch non-empty. The three-digit and numeric
    ''' rules for branch and dispatch point are only warnings in their Validated handlers, so a
    ''' branch of "12" passes here.
    ''' </summary>
    Function Validaciones() As Boolean
        If Fecha1.FechaCadena <> "" And Fecha2.FechaCadena <> "" Then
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

    Private Sub txtComprobante_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtComprobante.TextChanged

    End Sub

    ''' <summary>
    ''' Because Validaciones demands both dates, the process path always takes the first date
    ''' branch. The single-date branches only matter if this is called another way. Date strings go
    ''' straight into CAST AS DATETIME, so FechaCadena must be in a format the database parses.
    ''' </summary>
    Private Sub ArmarCondicion()

        condicion = ""
        If Fecha1.FechaCadena <> "" And Fecha2.FechaCadena <> "" Then
            condicion = condicion & "AND V.FECHAVENTA >= CAST('" & Fecha1.FechaCadena & "' AS DATETIME) AND V.FECHAVENTA <= CAST('" & Fecha2.FechaCadena & "' AS DATETIME) "
        End If
        If Fecha1.FechaCadena <> "" And Fecha2.FechaCadena = "" Then
            condicion = condicion & "AND V.FECHAVENTA >= CAST('" & Fecha1.FechaCadena & "' AS DATETIME) "
        End If
        If Fecha1.FechaCadena = "" And Fecha2.FechaCadena <> "" Then
            condicion = condicion & "AND V.FECHAVENTA <= CAST('" & Fecha2.FechaCadena & "' AS DATETIME) "
        End If
        ' Number bounds are compared as quoted text, not as numbers. For example, "9" sorts after
        ' "10", so equal-width numbers are needed for the range to behave numerically. Apostrophes
        ' are doubled so typed text stays inside the SQL literal.
        If txtDesdeFac.Text <> "" And txtHastaFac.Text <> "" Then
            condicion = condicion & "AND V.NUMVENTA >= '" & txtDesdeFac.Text.Replace("'", "''") & "' AND V.NUMVENTA <= '" & txtHastaFac.Text.Replace("'", "''") & "'  "
        End If
        If txtDesdeFac.Text <> "" And txtHastaFac.Text = "" Then
            condicion = condicion & "AND V.NUMVENTA >= '" & txtDesdeFac.Text.Replace("'", "''") & "' "
        End If
        If txtDesdeFac.Text = "" And txtHastaFac.Text <> "" Then
            condicion = condicion & "AND V.NUMVENTA <= '" & txtHastaFac.Text.Replace("'", "''") & "' "
        End If

        ' SQL SUBSTRING is 1-based, so characters 1 to 3 of NUMVENTA must equal the branch and
        ' characters 4 to 6 the dispatch point. For example, branch "001" and point "002" match a
        ' NUMVENTA that starts with "001002".
        condicion += " AND  SUBSTRING(NUMVENTA,4,3)  = '" & txtPtoExpedicion.Text.Trim().Replace("'", "''") & "' "
        condicion += " AND  SUBSTRING(NUMVENTA,1,3)  = '" & txtSucursal.Text.Trim().Replace("'", "''") & "' "
        condicion += " AND  NUMTIPOCOMPRO  = '" & txtComprobante.Text.Trim().Replace("'", "''") & "' "

    End Sub

    ''' <summary>
    ''' Shows the voucher description lookup result, then stores in Tag the CODCOMPROBANTE found in
    ''' TIPOCOMPROBANTE for the typed NUMTIPOCOMPRO. This Tag is the value ProcesarRegistros sends
    ''' and the value the number lookups filter by.
    ''' </summary>
    Private Sub txtComprobante_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtComprobante.Validated
        Mensaje(funcion.descripcion_rango(txtComprobante, lblComprobante, "NUMTIPOCOMPRO", "TIPOCOMPROBANTE", "DESCOMPROBANTE", EmpCodigo))
        txtComprobante.Tag = funcion.Validar_Tabla("CODCOMPROBANTE", "TIPOCOMPROBANTE", "NUMTIPOCOMPRO", txtComprobante.Text.Trim(), EmpCodigo)
    End Sub

    ''' <summary>
    ''' A character not found in StringCadena is zeroed and then swallowed through e.Handled. The
    ''' asterisk lookup is only reachable when StringCadena contains '*', because otherwise the key
    ''' is zeroed before the 42 check.
    ''' </summary>
    Private Sub txtComprobante_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtComprobante.KeyPress
        Dim TeclaAscii As Short
        TeclaAscii = Asc(e.KeyChar)

        If InStr(StringCadena, Chr(TeclaAscii)) = 0 Then
            TeclaAscii = 0
        Else : If TeclaAscii = 13 Then txtSucursal.Focus()
        End If

        If TeclaAscii = 42 Then
            ' The lookup is limited to vouchers flagged ELECTRONICO = 1 for the current company. A
            ' Campo_clave_tablas of 0 is taken to mean nothing was picked, and the box is left
            ' unchanged.
            Buscar_Tabla("TIPOCOMPROBANTE", "DESCOMPROBANTE", "CODCOMPROBANTE", "NUMTIPOCOMPRO", "Buscar Comprobantes", "ISNULL(ELECTRONICO,0) = 1 AND CODEMPRESA =")
            If Campo_clave_tablas <> 0 Then
                txtComprobante.Tag = Campo_clave_tablas
                txtComprobante.Text = Campo_numero_tablas
                lblComprobante.Text = Campo_descripcion_tablas
            End If
            TeclaAscii = 0
        End If
        If TeclaAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub txtComprobante_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtComprobante.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                Fecha2.Focus()
                e.Handled = True
            Case Keys.Down
                txtSucursal.Focus()
                e.Handled = True
        End Select
    End Sub

    ''' <summary>
    ''' Only warns and does not cancel or hold focus. For example, "01" gets the three-digit message
    ''' and "0A1" the numeric one.
    ''' </summary>
    Private Sub txtSucursal_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtSucursal.Validated
        If txtSucursal.Text.Trim.Length <> 3 Then
            Mensaje("La sucursal debe poseer 3 dígitos")
        Else
            If Not IsNumeric(Me.txtSucursal.Text.Trim) Then
                Mensaje("La sucursal debe ser numerica")
            End If
        End If
    End Sub

    ''' <summary>
    ''' The asterisk lookup lists the first three characters of NUMVENTA from the company's sales
    ''' joined to their branch, which is the same slice ArmarCondicion compares against the branch.
    ''' </summary>
    Private Sub txtSucursal_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtSucursal.KeyPress
        Dim TeclaAscii As Short
        TeclaAscii = Asc(e.KeyChar)

        If InStr(StringCadena, Chr(TeclaAscii)) = 0 Then
            TeclaAscii = 0
        Else : If TeclaAscii = 13 Then txtPtoExpedicion.Focus()
        End If

        If TeclaAscii = 42 Then
            Buscar_Tabla("VENTAS V JOIN SUCURSAL S ON S.CODSUCURSAL = V.CODSUCURSAL", "ISNULL(MAX(DESSUCURSAL),'')", "ISNULL(SUBSTRING(NUMVENTA, 1 ,3 ),'')", "ISNULL(SUBSTRING(NUMVENTA, 1 ,3 ),'')", "Buscar Sucursal", "  V.CODEMPRESA =", "ISNULL(SUBSTRING(NUMVENTA, 1 ,3 ),'')")
            If Campo_clave_tablas <> 0 Then
                txtSucursal.Tag = Campo_clave_tablas
                txtSucursal.Text = Campo_numero_tablas
            End If
            TeclaAscii = 0
        End If

        If TeclaAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub txtSucursal_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtSucursal.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                txtComprobante.Focus()
                e.Handled = True
            Case Keys.Down
                txtPtoExpedicion.Focus()
                e.Handled = True
        End Select
    End Sub

    ''' <summary>
    ''' Same warning-only checks as the branch: length first, then numeric. Validaciones does not
    ''' repeat them.
    ''' </summary>
    Private Sub txtPtoExpedicion_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtPtoExpedicion.Validated
        If txtPtoExpedicion.Text.Trim.Length <> 3 Then
            Mensaje("El Punto de Expedicion debe poseer 3 dígitos")
        Else
            If Not IsNumeric(Me.txtPtoExpedicion.Text.Trim) Then
                Mensaje("La Punto de Expedicion debe ser numerico")
            End If
        End If
    End Sub

    ''' <summary>
    ''' The dispatch-point lookup reads characters 4 to 6 of NUMVENTA and is filtered by the branch
    ''' already typed. The branch should be filled first, or the list is limited to an empty branch.
    ''' </summary>
    Private Sub txtPtoExpedicion_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtPtoExpedicion.KeyPress
        Dim TeclaAscii As Short
        TeclaAscii = Asc(e.KeyChar)

        If InStr(StringCadena, Chr(TeclaAscii)) = 0 Then
            TeclaAscii = 0
        Else : If TeclaAscii = 13 Then txtDesdeFac.Focus()
        End If

        If TeclaAscii = 42 Then
            Buscar_Tabla("VENTAS V JOIN SUCURSAL S ON S.CODSUCURSAL = V.CODSUCURSAL", "ISNULL(MAX(DESSUCURSAL),'')", "ISNULL(SUBSTRING(NUMVENTA, 4,3 ),'')", "ISNULL(SUBSTRING(NUMVENTA, 4 ,3 ),'')", "Buscar Sucursal", "ISNULL(SUBSTRING(NUMVENTA, 1 ,3 ),'') = '" & txtSucursal.Text.Trim.Replace("'", "''") & "' AND V.CODEMPRESA =", "ISNULL(SUBSTRING(NUMVENTA, 4 ,3 ),'')")
            If Campo_clave_tablas <> 0 Then
                txtPtoExpedicion.Tag = Campo_clave_tablas
                txtPtoExpedicion.Text = Campo_numero_tablas
            End If
            TeclaAscii = 0
        End If

        If TeclaAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub Fecha1_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Fecha1.TextChanged

    End Sub

    Private Sub txtPtoExpedicion_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtPtoExpedicion.TextChanged

    End Sub

    Private Sub txtDesdeFac_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtDesdeFac.TextChanged

    End Sub

    Private Sub txtPtoExpedicion_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtPtoExpedicion.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                txtSucursal.Focus()
                e.Handled = True
            Case Keys.Down
                txtDesdeFac.Focus()
                e.Handled = True
        End Select
    End Sub

    ''' <summary>
    ''' With chk_ConFactura checked, the lookup lists remission numbers from VENTASENTREGA.
    ''' Otherwise it lists sale numbers from VENTAS. Both filter by the voucher Tag, and If gives 0
    ''' when no voucher has been validated or picked yet.
    ''' </summary>
    Private Sub txtDesdeFac_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtDesdeFac.KeyPress
        Dim TeclaAscii As Short
        TeclaAscii = Asc(e.KeyChar)

        If InStr(StringCadena, Chr(TeclaAscii)) = 0 Then
            TeclaAscii = 0
        Else : If TeclaAscii = 13 Then txtHastaFac.Focus()
        End If

        If TeclaAscii = 42 Then
            If chk_ConFactura.Checked Then
                Buscar_Tabla("VENTAS V JOIN VENTASENTREGA VE ON VE.CODVENTA = V.CODVENTA", "MAX(NUMREMISION)", "MAX(V.CODVENTA)", "MAX(FECHAENTREGA)", "REMISION", " VE.CODCOMPROBANTE = " & If(txtComprobante.Tag, 0) & " AND V.CODEMPRESA = ", "NUMREMISION")
            Else
                Buscar_Tabla("VENTAS", "NUMVENTA", "CODVENTA", "FECHAVENTA", "FACTURA", " CODCOMPROBANTE = " & If(txtComprobante.Tag, 0) & " AND CODEMPRESA = ")
            End If
            If Campo_clave_tablas <> 0 Then
                txtDesdeFac.Tag = Campo_clave_tablas
                ' The box receives the picked row's Campo_descripcion_tablas, and that text
                ' becomes the lower bound that ArmarCondicion compares with V.NUMVENTA.
                txtDesdeFac.Text = Campo_descripcion_tablas
            End If
            TeclaAscii = 0
        End If

        If TeclaAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub txtHastaFac_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtHastaFac.TextChanged

    End Sub

    ''' <summary>
    ''' Works the same way as the lower bound, with Enter wrapping focus back to Fecha1 to close the
    ''' ring.
    ''' </summary>
    Private Sub txtHastaFac_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtHastaFac.KeyPress
        Dim TeclaAscii As Short
        TeclaAscii = Asc(e.KeyChar)

        If InStr(StringCadena, Chr(TeclaAscii)) = 0 Then
            TeclaAscii = 0
        Else : If TeclaAscii = 13 Then Fecha1.Focus()
        End If

        If TeclaAscii = 42 Then
            If chk_ConFactura.Checked Then
                Buscar_Tabla("VENTAS V JOIN VENTASENTREGA VE ON VE.CODVENTA = V.CODVENTA", "MAX(NUMREMISION)", "MAX(V.CODVENTA)", "MAX(FECHAENTREGA)", "REMISION", " VE.CODCOMPROBANTE = " & If(txtComprobante.Tag, 0) & " AND V.CODEMPRESA = ", "NUMREMISION")
            Else
                Buscar_Tabla("VENTAS", "NUMVENTA", "CODVENTA", "FECHAVENTA", "FACTURA", " CODCOMPROBANTE = " & If(txtComprobante.Tag, 0) & " AND CODEMPRESA = ")
            End If
            If Campo_clave_tablas <> 0 Then
                txtHastaFac.Tag = Campo_clave_tablas
                ' The picked row's Campo_descripcion_tablas becomes the upper bound text used by
                ' ArmarCondicion.
                txtHastaFac.Text = Campo_descripcion_tablas
            End If
            TeclaAscii = 0
        End If

        If TeclaAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Down from the upper bound wraps to Fecha1, matching the Enter behaviour of this box.
    ''' </summary>
    Private Sub txtHastaFac_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtHastaFac.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                txtDesdeFac.Focus()
                e.Handled = True
            Case Keys.Down
                Fecha1.Focus()
                e.Handled = True
        End Select
    End Sub

    ''' <summary>
    ''' Up goes back to the dispatch point and Down to the upper bound, keeping the arrow ring
    ''' consistent with the Enter order.
    ''' </summary>
    Private Sub txtDesdeFac_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtDesdeFac.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                txtPtoExpedicion.Focus()
                e.Handled = True
            Case Keys.Down
                txtHastaFac.Focus()
                e.Handled = True
        End Select
    End Sub

End Class
End Namespace

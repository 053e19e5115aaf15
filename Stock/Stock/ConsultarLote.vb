' Lets the user pick a date range, an electronic voucher type, a three-digit branch, a three-digit
' issue point and an optional sale-number range. It then sends every batch matching that filter to
' the electronic invoicing processor. On load the form attaches its handlers, clears the fields,
' sets captions, and applies the window state and gradient colours saved in ElriVo.xml; closing
' writes them back to that file. The Process button runs Validaciones, then ArmarCondicion, then
' ProcesarRegistros, which share the condicion field. In the text boxes '*' opens a lookup whose
' choice comes back through the Campo_*_tablas values.
Imports System.Reflection
Imports System.IO
Imports System.Xml
Imports System.ComponentModel

Namespace Stock
Partial Public Class ConsultarLote
    Dim Moneda As New sentMonedas.Monedas
    Dim ds1, ds2 As DataSet
    Dim newRow1 As DataRow
    Dim i As Integer
    ''' <summary>
    ''' SQL filter fragment shared by ArmarCondicion, which rebuilds it, and ProcesarRegistros,
    ''' which sends it with the company code; Limpiar empties it.
    ''' </summary>
    Dim condicion As String
    ''' <summary>
    ''' Colour names written back to ElriVo.xml by _Closing; they are set only when a colour picker
    ''' raises ColorChanged.
    ''' </summary>
    Dim Color1, Color2 As String


    ''' <summary>
    ''' Refresh forces OnPaintBackground to redraw with the new colour pair, and the names are kept
    ''' for saving on close.
    ''' </summary>
    Private Sub ColorChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TopLeftColor.ColorChanged, BottomRightColor.ColorChanged
        Me.Refresh()
        Color1 = TopLeftColor.Color.Name.ToString
        Color2 = BottomRightColor.Color.Name.ToString
    End Sub

    ''' <summary>
    ''' Fills the whole client area with a diagonal gradient from TopLeftColor to BottomRightColor,
    ''' so each repaint follows the current size and colours.
    ''' </summary>
    Protected Overrides Sub OnPaintBackground(ByVal e As System.Windows.Forms.PaintEventArgs)
        Dim myBrush As Brush
        Try
            myBrush = New System.Drawing.Drawing2D.LinearGradientBrush(Me.ClientRectangle, Me.TopLeftColor.Color, Me.BottomRightColor.Color, Drawing2D.LinearGradientMode.ForwardDiagonal)
            e.Graphics.FillRectangle(myBrush, Me.ClientRectangle)
        Catch
        Finally
            ' If the brush constructor throws, for example on an empty client rectangle while
            ' minimized, the Catch absorbs it and myBrush stays Nothing, hence this test before
            ' Dispose.
            If Not myBrush Is Nothing Then
                myBrush.Dispose()
            End If
        End Try
    End Sub

    ''' <summary>
    ''' The gradient is computed from ClientRectangle, so a resize must repaint everything or old
    ''' bands stay visible.
    ''' </summary>
    Private Sub _Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Resize
        Me.Refresh()
    End Sub
    ''' <summary>
    ''' Reads ElriVo.xml from the executable's folder. Under configuration/Usuario, each add
    ''' element must carry key and value attributes. Keys are the form name for window state ("1"
    ''' means maximized) and the form name plus Color1 or Color2 for colour names.
    ''' </summary>
    Private Sub Configuraciones()
        ' The settings file is looked up beside the running assembly, not in the working
        ' directory; docXML.Load throws if it is absent.
        Dim CurrentAssembly As Assembly
        CurrentAssembly = System.Reflection.Assembly.GetExecutingAssembly()
        Dim Assembly1 As String = CurrentAssembly.Location
        Dim Ruta As String = Assembly1
        Ruta = Path.GetDirectoryName(Assembly1)
        Dim archivo As New System.IO.FileInfo(Ruta + "\ElriVo.xml")
        Dim docXML As New XmlDocument
        Dim nodoXML As XmlNode
        docXML.Load(archivo.FullName)
        ' Indexing an XmlNode by element name gives Nothing when configuration or Usuario is
        ' missing, and For Each over Nothing throws.
        For Each nodoXML In docXML("configuration")("Usuario")
            If nodoXML.Name = "add" Then
                ' For a form named X the three matching keys are "X", "XColor1" and "XColor2"; any
                ' other add entry is ignored.
                If nodoXML.Attributes.GetNamedItem("key").Value = Me.Name.ToString Then
                    If nodoXML.Attributes.GetNamedItem("value").Value = "1" Then
                        Me.WindowState = FormWindowState.Maximized
                    Else
                        Me.WindowState = FormWindowState.Normal
                    End If
                End If
                If nodoXML.Attributes.GetNamedItem("key").Value = Me.Name.ToString + "Color1" Then
                    TopLeftColor.Color = Global.Funcion.Funcion.AColor(nodoXML.Attributes.GetNamedItem("value").Value.ToString)
                End If
                If nodoXML.Attributes.GetNamedItem("key").Value = Me.Name.ToString + "Color2" Then
                    BottomRightColor.Color = Global.Funcion.Funcion.AColor(nodoXML.Attributes.GetNamedItem("value").Value.ToString)
                End If
            End If
        Next

    End Sub
    ''' <summary>
    ''' Mirrors Configuraciones in reverse: only add entries that already exist are rewritten, so a
    ''' key missing from the file is never created and its setting is not kept.
    ''' </summary>
    Private Sub _Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles MyBase.Closing
        Dim CurrentAssembly As Assembly
        CurrentAssembly = System.Reflection.Assembly.GetExecutingAssembly()
        Dim Assembly1 As String = CurrentAssembly.Location
        Dim Ruta As String = Assembly1
        Ruta = Path.GetDirectoryName(Assembly1)
        Dim archivo As New System.IO.FileInfo(Ruta + "\ElriVo.xml")
        Dim docXML As New XmlDocument
        Dim nodoXML As XmlNode
        docXML.Load(archivo.FullName)
        For Each nodoXML In docXML("configuration")("Usuario")
            If nodoXML.Name = "add" Then
                If nodoXML.Attributes.GetNamedItem("key").Value = Me.Name.ToString Then
                    ' A maximized window is stored as "1" and any other state, including
                    ' minimized, as "0", which Configuraciones reads back as Normal.
                    If Me.WindowState = FormWindowState.Maximized Then
                        nodoXML.Attributes.GetNamedItem("value").Value = "1"
                    Else
                        nodoXML.Attributes.GetNamedItem("value").Value = "0"
                    End If
                End If
                If nodoXML.Attributes.GetNamedItem("key").Value = Me.Name.ToString + "Color1" Then
                    nodoXML.Attributes.GetNamedItem("value").Value = Color1
                End If
                If nodoXML.Attributes.GetNamedItem("key").Value = Me.Name.ToString + "Color2" Then
                    nodoXML.Attributes.GetNamedItem("value").Value = Color2
                End If
            End If
        Next
        ' Save overwrites the whole file, so entries for other forms are written back unchanged as
        ' loaded.
        docXML.Save(archivo.FullName)


    End Sub
    ''' <summary>
    ''' Attached to the form's KeyPress in Texto; Esc (code 27) closes the form, which triggers
    ''' _Closing and the settings save.
    ''' </summary>
    Private Sub Salir(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        Dim KeyAscii As Int16 = CShort(Asc(e.KeyChar))
        Select Case KeyAscii
            Case 27 : Me.Close()
        End Select
    End Sub
    ''' <summary>
    ''' Resets every filter input and condicion. The Tag values set by lookups are left as they are,
    ''' so txtComprobante.Tag keeps the last validated code.
    ''' </summary>
    Private Sub Limpiar()
        condicion = ""
        txtPtoExpedicion.Text = ""
        txtSucursal.Text = ""
        txtComprobante.Text = ""
        ' ResetText clears the date controls, then both are set to today, so after a clear the
        ' range is a single day.
        Fecha1.ResetText()
        Fecha2.ResetText()
        lblComprobante.Text = ""
        txtDesdeFac.Text = ""
        txtHastaFac.Text = ""
        Fecha1.Text = Now.ToShortDateString
        Fecha2.Text = Now.ToShortDateString
    End Sub
    ''' <summary>
    ''' Called once from _Load; calling it again would attach Salir a second time.
    ''' </summary>
    Private Sub Texto()
        Label5.Text = "Desde Fecha"
        Label6.Text = "Hasta Fecha"
        cmdLimpiar.Text = "&Limpiar"
        Tool1.SetToolTip(cmdProcesar, "Procesa las facturas electrónicas en el periodo de tiempo asignado")
        Tool1.SetToolTip(cmdLimpiar, "Limpia los criterios del proceso")
        AddHandler Me.KeyPress, AddressOf Salir
    End Sub

    ''' <summary>
    ''' Order matters: Limpiar sets the default dates before Configuraciones restores window state
    ''' and colours from the file.
    ''' </summary>
    Private Sub _Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        AsignarEventos(Me)
        Limpiar()
        Texto()
        Configuraciones()
    End Sub

    ''' <summary>
    ''' ArmarCondicion must run before ProcesarRegistros because the latter reads only the condicion
    ''' field, and it runs only when Validaciones returns True.
    ''' </summary>
    Private Sub cmdProcesar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdProcesar.Click
        If Validaciones() Then
            ArmarCondicion()
            ProcesarRegistros()
        End If
    End Sub
    ''' <summary>
    ''' Fetches one row per batch for the filter and company, asks for confirmation using the summed
    ''' CANT column, then hands each batch number to a new ProcesarDE.
    ''' </summary>
    Private Sub ProcesarRegistros()
        Dim fcVentas As SentVentas.Ventas = New SentVentas.Ventas()

        Dim dtlote As DataTable = fcVentas.ConsultarVentasElectronicasPorPeriodo(condicion, EmpCodigo)
        ' Compute sums CANT over all rows; two batches with CANT 3 and 5 show "Se procesaran 8
        ' comprobantes". Answering No leaves without processing anything.
        If MsgBox("Se procesaran " & dtlote.Compute("SUM(CANT)", "") & " comprobantes, desea continuar?", MsgBoxStyle.Information + MsgBoxStyle.YesNo, "Facturacion Electronica") = MsgBoxResult.No Then
            Exit Sub
        End If
        Mensaje("Consultando Registros...")
        If Not dtlote Is Nothing Then
            For i As Integer = 0 To dtlote.Rows.Count - 1
                ' A fresh processor is created for every row, and each call gets the row's NROLOTE
                ' plus a DatosTabla built from the four datosTabla values.
                Dim fc As New FacturacionElectronica.ProcesarDE(EmpCodigo, Nothing)
                fc.ActualizarPorLotes(dtlote.Rows(i).Item("NROLOTE"), New Funcion.DatosTabla(datosTabla.nombreTabla, datosTabla.campoCodigo, datosTabla.campoNumero, datosTabla.codComprobanteSet))
            Next
        End If
    End Sub

    Private Sub cmdLimpiar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdLimpiar.Click
        Limpiar()
    End Sub

    ''' <summary>
    ''' In both date boxes Enter (13) moves focus forward and '*' (42) shows the control's own
    ''' Mensaje text; Enter in Fecha2 jumps to cmdProcesar.
    ''' </summary>
    Private Sub Fecha1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Fecha1.KeyPress
        Dim KeyAscii As Int16 = CShort(Asc(e.KeyChar))
        If KeyAscii = 13 Then Fecha2.Focus()
        If KeyAscii = 42 Then Mensaje(Fecha1.Mensaje)
    End Sub

    Private Sub Fecha2_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Fecha2.KeyPress
        Dim KeyAscii As Int16 = CShort(Asc(e.KeyChar))
        If KeyAscii = 13 Then cmdProcesar.Focus()
        If KeyAscii = 42 Then Mensaje(Fecha2.Mensaje)
    End Sub

    ''' <summary>
    ''' Up and Down arrows move through a fixed ring: Fecha1, Fecha2, txtComprobante, txtSucursal,
    ''' txtPtoExpedicion, txtDesdeFac, txtHastaFac, then back to Fecha1. Handled stops the date
    ''' control from also changing its value.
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
    ''' Leaving a date box shows whatever message the date control holds after validating its text.
    ''' </summary>
    Private Sub Fecha1_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Fecha1.Validated
        Mensaje(Fecha1.Mensaje)
    End Sub

    Private Sub Fecha2_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Fecha2.Validated
        Mensaje(Fecha2.Mensaje)
    End Sub
    ''' <summary>
    ''' Returns True only when both dates are filled, Fecha2 is not before Fecha1, and a voucher
    ''' type is entered. Each failing check shows a message, moves focus and exits, leaving the
    ''' default False.
    ''' </summary>
    Function Validaciones() As Boolean
        If Fecha1.FechaCadena <> "" And Fecha2.FechaCadena <> "" Then
            ' Equal dates pass; for example Fecha1 10/05 and Fecha2 09/05 are rejected with focus
            ' on Fecha2.
            If Fecha2.FechaDate < Fecha1.FechaDate Then
                Mensaje("La fecha desde debe ser Menor")
                Fecha2.Focus()
                Exit Function
            End If
        Else
            Fecha1.Focus()
            Mensaje("Ingrese rango de fecha")
            Exit Function
        End If
        If txtComprobante.Text.Trim() = "" Then
            Mensaje("Ingrese Tipo de Comprobante")
            txtComprobante.Focus()
            Exit Function
        End If
        Return True
    End Function

    Private Sub txtComprobante_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtComprobante.TextChanged

    End Sub

    ''' <summary>
    ''' Each clause begins with AND, so the fragment only works appended after an existing
    ''' condition. Text values have single quotes doubled before being wrapped in quotes.
    ''' </summary>
    Private Sub ArmarCondicion()
        condicion = ""

        ' Both bounds are inclusive; since Validaciones requires both dates, this is the date
        ' branch reached from the Process button.
        If Fecha1.FechaCadena <> "" And Fecha2.FechaCadena <> "" Then
            condicion = condicion + "AND V.FECHAVENTA >= CAST('" & Fecha1.FechaCadena & "' AS DATETIME) AND V.FECHAVENTA <= CAST('" & Fecha2.FechaCadena & "' AS DATETIME) "
        End If

        If Fecha1.FechaCadena <> "" And Fecha2.FechaCadena = "" Then
            condicion = condicion + "AND V.FECHAVENTA >= CAST('" & Fecha1.FechaCadena & "' AS DATETIME) "
        End If
        If Fecha1.FechaCadena = "" And Fecha2.FechaCadena <> "" Then
            condicion = condicion + "AND V.FECHAVENTA <= CAST('" & Fecha2.FechaCadena & "' AS DATETIME) "
        End If

        ' NUMVENTA is compared as text, so ordering is by characters; for example '10' sorts
        ' before '9'.
        If txtDesdeFac.Text <> "" And txtHastaFac.Text <> "" Then
            condicion = condicion + "AND V.NUMVENTA >= '" & txtDesdeFac.Text.Replace("'", "''") & "' AND V.NUMVENTA <= '" & txtHastaFac.Text.Replace("'", "''") & "'  "
        End If

        If txtDesdeFac.Text <> "" And txtHastaFac.Text = "" Then
            condicion = condicion + "AND V.NUMVENTA >= '" & txtDesdeFac.Text.Replace("'", "''") & "' "
        End If
        If txtDesdeFac.Text = "" And txtHastaFac.Text <> "" Then
            condicion = condicion + "AND V.NUMVENTA <= '" & txtHastaFac.Text.Replace("'", "''") & "' "
        End If

        ' Chars 1–3 of NUMVENTA are the branch and chars 4–6 the issue point. Branch 001 with
        ' point 002 matches a NUMVENTA starting "001002".
        If txtPtoExpedicion.Text.Trim <> "" Then
            condicion = condicion + " AND  SUBSTRING(NUMVENTA,4,3)  = '" & txtPtoExpedicion.Text.Trim.Replace("'", "''") & "' "
        End If
        If txtSucursal.Text.Trim <> "" Then
            condicion = condicion + " AND  SUBSTRING(NUMVENTA,1,3)  = '" & txtSucursal.Text.Trim.Replace("'", "''") & "' "
        End If

        If txtComprobante.Text.Trim <> "" Then
            condicion = condicion + " AND  NUMTIPOCOMPRO  = '" & txtComprobante.Text.Trim.Replace("'", "''") & "' "
        End If

    End Sub

    ''' <summary>
    ''' Shows the voucher description lookup result, then stores the voucher code in Tag. The
    ''' sale-number lookups in txtDesdeFac and txtHastaFac build their filter from that Tag.
    ''' </summary>
    Private Sub txtComprobante_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtComprobante.Validated
        Mensaje(funcion.descripcion_rango(txtComprobante, lblComprobante, "NUMTIPOCOMPRO", "TIPOCOMPROBANTE", "DESCOMPROBANTE", EmpCodigo))
        txtComprobante.Tag = funcion.Validar_Tabla("CODCOMPROBANTE", "TIPOCOMPROBANTE", "NUMTIPOCOMPRO", txtComprobante.Text.Trim, EmpCodigo)
    End Sub

    Private Sub txtComprobante_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtComprobante.KeyPress
        Dim KeyAscii As Int16 = CShort(Asc(e.KeyChar))

        ' Any character not in StringCadena is zeroed and swallowed. So '*' must be in
        ' StringCadena, or it is zeroed here and the lookup below never opens.
        If InStr(StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else
            If KeyAscii = 13 Then
                txtSucursal.Focus()
            End If
        End If
        If KeyAscii = 42 Then
            ' The lookup lists only vouchers flagged ELECTRONICO; the filter text ends in
            ' "CODEMPRESA =", left open for Buscar_Tabla to complete.
            Buscar_Tabla("TIPOCOMPROBANTE", "DESCOMPROBANTE", "CODCOMPROBANTE", "NUMTIPOCOMPRO", "Buscar Comprobantes", "ISNULL(ELECTRONICO,0) = 1 AND CODEMPRESA =", "", "", "", "", "", "", "", "", "", "", "")
            ' A zero Campo_clave_tablas means no row was chosen, so the box keeps its current
            ' text.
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

    Private Sub txtComprobante_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtComprobante.KeyDown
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
    ''' Only shows a message and does not cancel leaving the field. An empty box also gets the
    ''' length message ("" has length 0), as does "01"; "0A1" gets the numeric one.
    ''' </summary>
    Private Sub txtSucursal_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtSucursal.Validated

        If txtSucursal.Text.Trim.Length <> 3 Then
            Mensaje("La sucursal debe poseer 3 dígitos")
        Else
            If Not IsNumeric(txtSucursal.Text.Trim) Then
                Mensaje("La sucursal debe ser numerica")
                Exit Sub
            End If
        End If
    End Sub

    Private Sub txtSucursal_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtSucursal.KeyPress
        Dim KeyAscii As Int16 = CShort(Asc(e.KeyChar))
        If InStr(StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else
            If KeyAscii = 13 Then txtPtoExpedicion.Focus()

        End If

        If KeyAscii = 42 Then
            ' Offers the distinct three-character branch prefixes found in this company's sales,
            ' with the branch name from SUCURSAL.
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
            Case Keys.Up
                txtComprobante.Focus()
                e.Handled = True
            Case Keys.Down
                txtPtoExpedicion.Focus()
                e.Handled = True
        End Select
    End Sub

    ''' <summary>
    ''' Same check as txtSucursal_Validated, applied to the issue point.
    ''' </summary>
    Private Sub txtPtoExpedicion_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtPtoExpedicion.Validated

        If txtPtoExpedicion.Text.Trim.Length <> 3 Then
            Mensaje("El Punto de Expedicion debe poseer 3 dígitos")
        Else
            If Not IsNumeric(txtPtoExpedicion.Text.Trim) Then
                Mensaje("La Punto de Expedicion debe ser numerico")
                Exit Sub
            End If
        End If
    End Sub

    Private Sub txtPtoExpedicion_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtPtoExpedicion.KeyPress
        Dim KeyAscii As Int16 = CShort(Asc(e.KeyChar))
        If InStr(StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else
            If KeyAscii = 13 Then txtDesdeFac.Focus()

        End If

        If KeyAscii = 42 Then
            ' Restricts issue points to sales whose NUMVENTA starts with the branch typed in
            ' txtSucursal, so fill in the branch first.
            Buscar_Tabla("VENTAS V JOIN SUCURSAL S ON S.CODSUCURSAL = V.CODSUCURSAL", "ISNULL(MAX(DESSUCURSAL),'')", "ISNULL(SUBSTRING(NUMVENTA, 4,3 ),'')", "ISNULL(SUBSTRING(NUMVENTA, 4 ,3 ),'')", "Buscar Sucursal", "ISNULL(SUBSTRING(NUMVENTA, 1 ,3 ),'') = '" + txtSucursal.Text.Trim.Replace("'", "''") + "' AND V.CODEMPRESA =", "ISNULL(SUBSTRING(NUMVENTA, 4 ,3 ),'')", "", "", "", "", "", "", "", "", "", "")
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

    Private Sub Fecha1_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Fecha1.TextChanged

    End Sub

    Private Sub txtPtoExpedicion_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtPtoExpedicion.TextChanged

    End Sub

    Private Sub txtDesdeFac_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtDesdeFac.TextChanged

    End Sub

    Private Sub txtPtoExpedicion_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtPtoExpedicion.KeyDown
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
    ''' Enter moves to txtHastaFac; '*' lists sales of the voucher type held in txtComprobante.Tag.
    ''' </summary>
    Private Sub txtDesdeFac_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtDesdeFac.KeyPress
        Dim KeyAscii As Int16 = CShort(Asc(e.KeyChar))
        If InStr(StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else
            If KeyAscii = 13 Then txtHastaFac.Focus()

        End If

        If KeyAscii = 42 Then
            ' The filter embeds txtComprobante.Tag directly, so txtComprobante must have been
            ' validated first for a code to be there.
            Buscar_Tabla("VENTAS", "NUMVENTA", "CODVENTA", "FECHAVENTA", "FACTURA", " CODCOMPROBANTE = " & txtComprobante.Tag & " AND CODEMPRESA = ", "", "", "", "", "", "", "", "", "", "", "")
            If Campo_clave_tablas <> 0 Then
                txtDesdeFac.Tag = Campo_clave_tablas
                ' Unlike the voucher lookup, the box receives Campo_descripcion_tablas rather than
                ' Campo_numero_tablas.
                txtDesdeFac.Text = Campo_descripcion_tablas
            End If
            KeyAscii = 0
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub


    Private Sub txtHastaFac_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtHastaFac.TextChanged

    End Sub

    Private Sub txtHastaFac_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtHastaFac.KeyPress
        Dim KeyAscii As Int16 = CShort(Asc(e.KeyChar))
        If InStr(StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else
            ' Enter here wraps focus back to Fecha1, closing the Enter ring without passing
            ' through the Process button.
            If KeyAscii = 13 Then Fecha1.Focus()

        End If

        If KeyAscii = 42 Then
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
    ''' Down from the last field wraps to Fecha1, matching the Up key in Fecha1_KeyDown.
    ''' </summary>
    Private Sub txtHastaFac_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtHastaFac.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                txtDesdeFac.Focus()
                e.Handled = True
            Case Keys.Down
                Fecha1.Focus()
                e.Handled = True
        End Select
    End Sub

    Private Sub txtDesdeFac_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtDesdeFac.KeyDown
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

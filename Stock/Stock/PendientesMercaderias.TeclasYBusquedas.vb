' Keyboard handling, lookups and validation for the delivery form. The voucher type box (TextBox3)
' and sale number box (TextBox4) lead into TextBox4_Validated, which finds the sale, reads its
' detail lines and binds it only when some line is still undelivered; a line is then picked from
' the grid or by code in TextBox9 before CargarLinea runs. In several boxes, '*' opens a lookup,
' and the chosen row comes back through the shared Campo_clave_tablas value, which is read right
' after each lookup. Most validation handlers do nothing unless cmdGrabar is enabled.
' Configuraciones runs when the form loads and _Closing runs when it closes.
Option Compare Text
Imports System.Data.SqlClient
Imports Funcion


Namespace stock
Partial Public Class PendientesMercaderias
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' This form records deliveries of pending sale lines. A sale is found by voucher type and
    ''' number, checked, and its lines are picked from detEntrega. Window state and colours persist
    ''' in ElriVo.xml.
    ''' </summary>
    Private ReadOnly sentFuncion As Funcion.Funcion
    ''' <summary>
    ''' Used only to open a reader over the sale's detail lines in TextBox4_Validated.
    ''' </summary>
    Private ReadOnly sentEntregaMercaderia As Global.sentEntregaMercaderia.EntregaMercaderia
    ''' <summary>
    ''' Used only by ImprimirComprobante to read the printer name for this machine.
    ''' </summary>
    Private ReadOnly sentdetpc As SentDetallePc.DetPc
    ''' <summary>
    ''' Detail table that TextBox9_Validated searches by its "codigo" column, so it must hold a
    ''' table with that column before TextBox9 is validated.
    ''' </summary>
    Dim detEntrega As DataTable
    ''' <summary>
    ''' Written back as the colour values in _Closing; Configuraciones turns them back into colours
    ''' with Color.FromName, so they must be colour names for the colours to come back.
    ''' </summary>
    Dim Color1, Color2 As String
    ''' <summary>
    ''' Current detail line. TextBox9_Validated sets it to a 1-based row position, and
    ''' dgDetalle_MouseUp sets it to the value in column 0 of the clicked row.
    ''' </summary>
    Dim Linea As Integer
    ''' <summary>
    ''' Set to 2 when a line is chosen by typing its code in TextBox9.
    ''' </summary>
    Dim EstadoDetalle As Integer
    ''' <summary>
    ''' Shared reader field. Each method that fills it closes it before going on, so a later use
    ''' does not find a reader still open.
    ''' </summary>
    Dim dr As SqlDataReader
    ''' <summary>
    ''' decimales holds MONEDA.DECIMALES for the current currency, and canDecimales is the number of
    ''' decimals used for amounts (see DecimalMoneda).
    ''' </summary>
    Dim decimales, canDecimales As Integer
    Dim numero As String
    ''' <summary>
    ''' CODVENTA of the sale that matches the typed type and number; 0 means no sale was found.
    ''' </summary>
    Dim existeCompro As Long

    Friend WithEvents BottomRightColor As LaMarvin.Windows.Forms.ColorPicker
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    Friend WithEvents TopLeftColor As LaMarvin.Windows.Forms.ColorPicker
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents Label57 As System.Windows.Forms.Label
    Friend WithEvents TextBox35 As System.Windows.Forms.TextBox
    Friend WithEvents CheckBox1 As System.Windows.Forms.CheckBox
    Friend WithEvents TextBox8 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox30 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox29 As System.Windows.Forms.TextBox
    Friend WithEvents TxtMoneda4 As TxtMoneda.TxtMoneda
    Friend WithEvents TextBox9 As System.Windows.Forms.TextBox
    Friend WithEvents dgDetalle As System.Windows.Forms.DataGrid
    Friend WithEvents TextBox11 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox6 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox1 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox17 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox4 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox5 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox2 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox3 As System.Windows.Forms.TextBox
    Friend WithEvents Label31 As System.Windows.Forms.Label
    Friend WithEvents txtFocus As System.Windows.Forms.TextBox
    Friend WithEvents cmdImprimir As System.Windows.Forms.Button
    Friend WithEvents cmdGrabar As System.Windows.Forms.Button
    Friend WithEvents TxtMoneda2 As TxtMoneda.TxtMoneda
    Friend WithEvents TxtMoneda3 As TxtMoneda.TxtMoneda

    Private Sub txtmoneda4_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtMoneda4.LostFocus
        MoverLinea(sender, False)
    End Sub

    Private Sub Borrar2_Click(ByVal sender As Object, ByVal e As System.EventArgs)
    End Sub

    ''' <summary>
    ''' Keys not found in StringCadena are swallowed. Enter moves to the sale number, and '*' opens
    ''' the voucher type lookup.
    ''' </summary>
    Private Sub TextBox3_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox3.KeyPress
        Dim keyAscii As Short = Asc(e.KeyChar)
        ' InStr returns 0 when the character is absent, and Nothing converts to 0 for the
        ' comparison, so this test means "not found". CompareMethod.Text makes the match ignore
        ' case.
        If InStr(StringCadena, Chr(keyAscii), CompareMethod.Text) = Nothing Then
            keyAscii = 0
        Else
            If keyAscii = System.Windows.Forms.Keys.Enter Then
                TextBox4.Focus()
            End If
        End If
        ' A filtered key has already been set to 0, so this lookup can only run when StringCadena
        ' itself contains '*'.
        If keyAscii = 42 Then
            Buscar_Tabla_Ultimo("TIPOCOMPROBANTE", "DESCOMPROBANTE", "CODCOMPROBANTE", "NUMTIPOCOMPRO", "Comprobante", "", "", "", "", "", "", "", "", "", "", "", "", "")
            ' A nonzero key means a row was chosen: Tag keeps the key and Text shows the type
            ' number.
            If Campo_clave_tablas <> 0 Then
                TextBox3.Tag = Campo_clave_tablas
                TextBox3.Text = Campo_numero_tablas
            End If
            keyAscii = 0
        End If
        If keyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Every key is accepted here. Enter moves on to TextBox6, and '*' lists sales by date together
    ''' with their number and payment mode (0 CONTADO, 1 CREDITO).
    ''' </summary>
    Private Sub TextBox4_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox4.KeyPress
        Dim keyAscii As Short = Asc(e.KeyChar)
        If keyAscii = System.Windows.Forms.Keys.Enter Then
            TextBox6.Focus()
        End If
        If keyAscii = 42 Then
            Dim dsEntrega As New DataSet
            Buscar_Tabla_Ultimo("VENTAS", "CONVERT(VARCHAR(10),FECHAVENTA,103)", "CODVENTA", "(RTRIM(NUMVENTA) + ' - ' + CASE MODALIDADPAGO WHEN 0 THEN 'CONTADO' WHEN 1 THEN 'CREDITO' END)", "Ventas", "", "", "", "", "", "", "", "", "", "", "", "", "")
            If Campo_clave_tablas <> "0" Then
                TextBox4.Tag = Campo_clave_tablas
                ' The lookup's display column carries the payment-mode suffix, so the bare trimmed
                ' NUMVENTA is read again by key to put a clean number in the box.
                TextBox4.Text = sentFuncion.Descripcion_Tabla("RTRIM(NUMVENTA)", "VENTAS", "CODVENTA", TextBox4.Tag, EmpCodigo, True)
            End If
            keyAscii = 0
        End If
        If keyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Same filtering and '*' lookup as TextBox3, for the voucher type used when printing; Enter
    ''' moves to TextBox29.
    ''' </summary>
    Private Sub TextBox35_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        Dim keyAscii As Short = Asc(e.KeyChar)
        If InStr(StringCadena, Chr(keyAscii), CompareMethod.Text) = Nothing Then
            keyAscii = 0
        Else
            If keyAscii = System.Windows.Forms.Keys.Enter Then
                TextBox29.Focus()
            End If
        End If
        If keyAscii = 42 Then
            Buscar_Tabla_Ultimo("TIPOCOMPROBANTE", "DESCOMPROBANTE", "CODCOMPROBANTE", "NUMTIPOCOMPRO", "Comprobante", "", "", "", "", "", "", "", "", "", "", "", "", "")
            If Campo_clave_tablas <> 0 Then
                TextBox35.Tag = Campo_clave_tablas
                TextBox35.Text = Campo_numero_tablas
            End If
            keyAscii = 0
        End If
        If keyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub txtmoneda3_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        Dim keyAscii As Short = Asc(e.KeyChar)
        If keyAscii = System.Windows.Forms.Keys.Enter Then
            TxtMoneda2.Focus()
        End If
        If keyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Up moves back to TxtMoneda3; Down keeps focus on this box.
    ''' </summary>
    Private Sub txtmoneda4_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtMoneda4.KeyDown
        Select Case e.KeyCode
            Case System.Windows.Forms.Keys.Up
                TxtMoneda3.Focus()
            Case System.Windows.Forms.Keys.Down
                TxtMoneda4.Focus()
        End Select
    End Sub

    Private Sub TextBox3_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox3.Validated

    End Sub

    ''' <summary>
    ''' The dependent-table validation runs first and its result is shown. Tag is read only after
    ''' that call. When the type number has no description in TIPOCOMPROBANTE, the box, Tag and
    ''' label are cleared and focus returns so another type can be entered.
    ''' </summary>
    Private Sub TextBox35_Validated(ByVal sender As Object, ByVal e As System.EventArgs)
        Mensaje(sentFuncion.validacion_codigo_tabla_dependiente(cmdGrabar, TextBox35, Label57, "CODCOMPROBANTE", "TIPOCOMPROBANTE", "DESCOMPROBANTE", "NUMTIPOCOMPRO", EmpCodigo))
        If TextBox35.Text.Length > 0 Then
            If Not TextBox35.Tag = 0 Then
                Label57.Text = sentFuncion.Descripcion_Tabla("DESCOMPROBANTE", "TIPOCOMPROBANTE", "NUMTIPOCOMPRO", TextBox35.Text, EmpCodigo, True)
                If Label57.Text = "" Then
                    Mensaje("Este comprobante no tiene un rango de numero asignado")
                    TextBox35.Tag = 0
                    TextBox35.Text = ""
                    Label57.Text = ""
                    TextBox35.Focus()
                End If
            End If
        End If
    End Sub

    Private Sub TextBox4_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox4.Validated
        ' Skipped when cmdGrabar is disabled, so the checks run only while a delivery is being
        ' entered.
        If Not cmdGrabar.Enabled Then
            Exit Sub
        End If

        If TextBox4.Text = "" Then
            Mensaje("Debe ingresar el numero de Comprobante")
            TextBox3.Focus()
            Exit Sub
        End If
        Dim Codigo As String
        Dim noDevolver As Boolean = True
        Dim CodComprobante As Long
        Dim entregadoTotal As Long = 0
        Dim entregadoParcial As Long = 0
        CodComprobante = TextBox3.Tag
        ' The same key is also written to TextBox1, so it stays on the form for the binding below
        ' and for later lookups.
        existeCompro = sentFuncion.Validar_Tabla("CODVENTA", "VENTAS", "NUMVENTA", TextBox4.Text, EmpCodigo & " AND CODCOMPROBANTE = " & CodComprobante & "  ", True)
        TextBox1.Text = sentFuncion.Validar_Tabla("CODVENTA", "VENTAS", "NUMVENTA", TextBox4.Text, EmpCodigo & " AND CODCOMPROBANTE = " & CodComprobante & " ", True)

        ' The detail lines are read before the existence and voided checks, and the reader is
        ' closed before any of those early exits.
        dr = sentEntregaMercaderia.drDetalleVentas(Val(TextBox1.Text))
        While dr.Read
            If dr("CANTIDADVENTA") = dr("CANTIDADENTREGADA") Then
                entregadoTotal = entregadoTotal + 1
            Else
                entregadoParcial = entregadoParcial + 1
                noDevolver = False
            End If
        End While
        dr.Close()
        If existeCompro = 0 Then
            Mensaje("Comprobante de Ventas no Existe")
            TextBox4.Text = ""
            TextBox4.Focus()
            Exit Sub
        Else
            ' ESTADO 1 marks the sale as voided, and a voided sale cannot be delivered.
            If sentFuncion.Validar_Tabla("ESTADO", "VENTAS", "CODVENTA", existeCompro, EmpCodigo, True) = 1 Then
                Mensaje("Esta venta se encuentra anulada, no se puede entregar")
                TextBox4.Text = ""
                TextBox4.Focus()
                Exit Sub
            End If
        End If

        ' At least one line still has quantity left to deliver, so the sale's data is bound and
        ' the buttons are switched off.
        If noDevolver = False Then
            Codigo = TextBox1.Text
            AsignarDataBindsBuscar(Codigo)
            ' The delivery date is filled with today's date, formatted dd/MM/yyyy, only when the
            ' save button shows "&Grabar".
            If Me.cmdGrabar.Text = "&Grabar" Then
                TextBox5.Text = Format(Now, "dd/MM/yyyy")
            End If
            DeshabilitarBotones()
            TextBox6.Focus()
        Else
            Mensaje("Ese comprabante ya fue entregado en su totalidad")
            TextBox4.Text = ""
            TextBox4.Focus()
        End If
    End Sub

    ''' <summary>
    ''' Reads DECIMALES for the currency whose number is in TextBox11. Zero gives 0 decimals; any
    ''' other value gives CANDECIMALESIMPORTE, whatever the stored count is. For example, DECIMALES
    ''' 2 gives CANDECIMALESIMPORTE and not 2.
    ''' </summary>
    Sub DecimalMoneda()
        decimales = sentFuncion.Descripcion_Tabla("DECIMALES", "MONEDA", "NUMMONEDA", TextBox11.Text, EmpCodigo, True)
        If decimales = 0 Then
            canDecimales = 0
        Else
            canDecimales = CANDECIMALESIMPORTE
        End If
    End Sub

    Private Sub dgDetalle_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles dgDetalle.KeyDown
        If e.KeyCode = Keys.Delete Then
            If MsgBox("Desea eliminar la linea del Detalle?", MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
                Mensaje("Borrando")
            End If
        End If
    End Sub

    ''' <summary>
    ''' Works only in entry mode. The hit-test turns the click point into a grid row, and the value
    ''' in column 0 of that row becomes Linea before CargarLinea runs. A click that lands outside
    ''' the rows raises an exception, which the empty Catch swallows, so nothing changes.
    ''' </summary>
    Private Sub dgDetalle_MouseUp(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles dgDetalle.MouseUp
        If Not Me.cmdGrabar.Enabled Then
            Exit Sub
        End If
        Try
            Dim myDatagrid As DataGrid = CType(sender, DataGrid)
            ' The Hit Test
            ' The first step is to do a hit-test from the Coordinates of the mouse-click.
            Dim myHitTest As DataGrid.HitTestInfo = myDatagrid.HitTest(e.X, e.Y)

            Linea = dgDetalle.Item(myHitTest.Row, 0)
            dgDetalle.Select(myHitTest.Row)
            CargarLinea()

        Catch
        Finally
        End Try
    End Sub

    Private Sub TextBox3_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox3.KeyDown
        Select Case e.KeyCode
            Case System.Windows.Forms.Keys.Up
                TextBox3.Focus()
            Case System.Windows.Forms.Keys.Down
                TextBox4.Focus()
        End Select
    End Sub

    ''' <summary>
    ''' Up goes back to the voucher type box; Down moves to TextBox30.
    ''' </summary>
    Private Sub TextBox4_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox4.KeyDown
        Select Case e.KeyCode
            Case System.Windows.Forms.Keys.Up
                TextBox3.Focus()
            Case System.Windows.Forms.Keys.Down
                TextBox30.Focus()
        End Select
    End Sub

    ''' <summary>
    ''' GroupBox1 and Panel2 are always switched together, by this method and by HabilitarPaneles.
    ''' </summary>
    Private Sub DehabilitarPaneles()
        GroupBox1.Enabled = False
        Panel2.Enabled = False
    End Sub

    Private Sub HabilitarPaneles()
        GroupBox1.Enabled = True
        Panel2.Enabled = True
    End Sub

    Private Sub GroupBox7_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        Dim keyAscii As Short = Asc(e.KeyChar)
        If keyAscii = System.Windows.Forms.Keys.Enter Then

        End If
        If keyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TxtMoneda4_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtMoneda4.Validated

    End Sub

    ''' <summary>
    ''' Asks before printing. On Yes, a printer name is looked up only if nomImpresora is still
    ''' empty, and the name stays in nomImpresora for later prints. If the lookup fails or finds
    ''' nothing, the name stays empty and a message is shown instead of printing. The question
    ''' dialog is disposed on every path.
    ''' </summary>
    Private Sub ImprimirComprobante()
        Dim ImprimirLiquidacion As New frmMensaje
        ImprimirLiquidacion.lblMensaje.Text = "Desea imprimir este Comprobante"
        ImprimirLiquidacion.ShowDialog()
        If ImprimirLiquidacion.DialogResult = Windows.Forms.DialogResult.Yes Then
            If nomImpresora = "" Then
                Try
                    ' The lookup key is TextBox29.Tag together with the machine IP, the company
                    ' and the branch.
                    dr = sentdetpc.Ultimo(Val(TextBox29.Tag), IpMaquina, EmpCodigo, SucCodigo)
                    Try
                        ' If several rows come back, the last row's "impresora" value is the one
                        ' kept.
                        While dr.Read
                            nomImpresora = dr("impresora")
                        End While
                    Catch
                    Finally
                        dr.Close()
                    End Try
                Catch
                End Try
            End If
            If nomImpresora = "" Then
                Mensaje("No ha seleccionado una impresora")
            Else

                ImpEntrega(nomImpresora)
            End If
        End If
        ImprimirLiquidacion.Dispose()
    End Sub

    ''' <summary>
    ''' Finds the folder holding DsBalance.xsd from the application path, fills the remission report
    ''' with that schema and the form's values, and prints it on the given printer.
    ''' </summary>
    Public Sub ImpEntrega(ByVal nomImpresora As String)
        Dim sentfunsis As New Funcion.Sistema()
        Dim sentinforme As New SentInformes.Informes()
        Dim Reporte As New impNotaRemision()
        Dim Archivo_Origen, path As String
        path = sentfunsis.AppPath(False)
        Try
            ' A path ending in "bin" is cut back by 4 characters, removing the separator too; for
            ' example "C:\App\bin" becomes "C:\App", so the schema is read from
            ' "C:\App\DsBalance.xsd".
            Dim carpeta As String = path.Substring(path.Length - 3, 3)
            If carpeta = "bin" Then
                path = path.Substring(0, path.Length - 4)
            End If
        Finally
        End Try
        path = path & "\DsBalance.xsd"
        Archivo_Origen = path

        ' The data is built from the sale number in TextBox29, the type text in TextBox35, the
        ' type key in TextBox3.Tag and the text in TextBox30.
        Reporte.SetDataSource(sentinforme.ImpEntregaMercaderia(Archivo_Origen, EmpCodigo, EmpDescripcion, Val(TextBox29.Text), TextBox35.Text, Val(TextBox3.Tag), TextBox30.Text))

        Reporte.PrintOptions.PrinterName = nomImpresora
        ' Asks for one copy, not collated, with 0 to 0 as the page range.
        Reporte.PrintToPrinter(1, False, 0, 0)


    End Sub

    Private Sub cmdBuscar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdBuscar.Click
        ' After the search, focus moves to the print button.
        BuscarXNumero()
        cmdImprimir.Focus()
    End Sub

    ''' <summary>
    ''' The module-level search columns and table are set before the dialog opens.
    ''' Campo_clave_tablas is reset to 0 first, so a cancelled dialog leaves 0 there.
    ''' </summary>
    Sub buscar_producto()
        Dim buscar As New BuscarCodigo
        Dim funcionAux As New Funcion.Funcion
        Campo_clave_tablas = 0

        CodigoBus = "P.CODPRODUCTO"
        DescripcionBus = "RTRIM(P.DESPRODUCTO) + ' - '  + RTRIM(L.DESLINEA)"
        NumCodigoBus = "P.CODIGOBARRA"
        NombretablaBus = "PRODUCTOS P INNER JOIN LINEA L ON P.CODLINEA = L.CODLINEA"

        buscar.sentencia_where = "P.CODEMPRESA = "
        buscar.Text = "Producto"
        buscar.ShowDialog()
        If buscar.DialogResult = Windows.Forms.DialogResult.OK Then
            Dim Resultado As parametros
            Resultado = buscar.ResultadoBusqueda
            Campo_clave_tablas = Resultado.CodBuscar
        End If
        buscar.Dispose()

    End Sub

    ''' <summary>
    ''' Lists only sales with ESTADO 0 whose total sold quantity is greater than the total in
    ''' VENTASENTREGA. ISNULL counts a sale with no deliveries as 0 delivered, so sold 10 /
    ''' delivered 4 is listed and sold 10 / delivered 10 is not. Quantities are summed over the
    ''' whole sale here, whereas TextBox4_Validated compares line by line. A chosen sale is put in
    ''' TextBox1 and bound.
    ''' </summary>
    Sub BuscarXNumero()
        Dim buscar As New BuscarCodigo
        Dim funcionAux As New Funcion.Funcion
        Buscar_Tabla_Ultimo("VENTAS V INNER JOIN CLIENTES C ON C.CODCLIENTE = V.CODCLIENTE", "RTRIM(C.APELLIDO) + ' '  + RTRIM(C.NOMBRE)", "V.CODVENTA", "RTRIM(V.NUMVENTA)", "Buscar Ventas", "V.ESTADO = 0 AND ISNULL((SELECT SUM(VE.CANTIDADVENTA) FROM VENTASDETALLE VE WHERE VE.CODVENTA = V.CODVENTA),0) > ISNULL((SELECT SUM(VE.CANTIDAD) FROM VENTASENTREGA VE WHERE VE.CODVENTA = V.CODVENTA),0) AND V.CODEMPRESA = ", "", "", "CONVERT(VARCHAR(10), V.FECHAVENTA, 103)", "Fecha", "", "", "", "", "", "", "", "")
        If Campo_clave_tablas <> "0" Then
            TextBox1.Text = Campo_clave_tablas
            AsignarDataBindsBuscar(Campo_clave_tablas)
        End If
    End Sub

    ''' <summary>
    ''' General lookup dialog titled with the table name. Campo_clave_tablas is set to "0" before
    ''' the dialog opens, so cancelling leaves "0", which callers test for.
    ''' </summary>
    Sub buscar_tabla(ByVal nombre_tabla As String,
                     ByVal campo_para_busqueda As String,
                     ByVal nombre_campo_codigo As String,
                     ByVal nombre_campo_numcodigo As String)

        Dim buscar As New BuscarCodigo
        Dim funcionAux As New Funcion.Funcion
        Campo_clave_tablas = 0
        CodigoBus = nombre_campo_codigo
        DescripcionBus = campo_para_busqueda
        NumCodigoBus = nombre_campo_numcodigo
        NombretablaBus = nombre_tabla
        Campo_clave_tablas = "0"
        buscar.Text = nombre_tabla
        buscar.ShowDialog()
        If buscar.DialogResult = Windows.Forms.DialogResult.OK Then
            Dim Resultado As parametros
            Resultado = buscar.ResultadoBusqueda
            Campo_clave_tablas = Resultado.CodBuscar
        End If
        buscar.Dispose()
    End Sub

    ''' <summary>
    ''' Accepts letters, including ñ and accented vowels, digits, / &amp; # @, backspace, Enter,
    ''' space and '*'. Because '*' is in the allowed set, the branch lookup can run, filling Tag
    ''' with the key, Text with the number and Label31 with the name.
    ''' </summary>
    Private Sub TextBox17_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox17.KeyPress
        Dim keyAscii As Short = Asc(e.KeyChar)
        Dim Letras = "abcdefghijklmnñopqrstuvwxyzABCDEFGHIJKLMNÑOPQRSTUVWXYZáéíóúÁÉÍÓÚ/&#@0123456789" &
          Chr(System.Windows.Forms.Keys.Back) & Chr(System.Windows.Forms.Keys.Enter) & " " & "*"
        If InStr(Letras, Chr(keyAscii), CompareMethod.Text) = Nothing Then
            keyAscii = 0
        Else
            If keyAscii = System.Windows.Forms.Keys.Enter Then
                TextBox2.Focus()
            End If
            If keyAscii = 42 Then
                Buscar_Tabla_Ultimo("SUCURSAL", "DESSUCURSAL", "CODSUCURSAL", "NUMSUCURSAL", "Sucursal", "", "", "", "", "", "", "", "", "", "", "", "", "")
                If Campo_clave_tablas <> 0 Then
                    TextBox17.Tag = Campo_clave_tablas
                    TextBox17.Text = Campo_numero_tablas
                    Label31.Text = Campo_descripcion_tablas
                End If
                keyAscii = 0
            End If
        End If
        If keyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TextBox17_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox17.KeyDown
        Select Case e.KeyCode
            Case System.Windows.Forms.Keys.Up
            ' Up does nothing here; only Down moves focus.
            Case System.Windows.Forms.Keys.Down
                TextBox2.Focus()
        End Select
    End Sub

    ''' <summary>
    ''' Only in entry mode and only when a number was typed. The label is cleared first so no old
    ''' name stays after a failed lookup. A Tag of 0 means the branch number does not exist, so
    ''' focus is kept on the box.
    ''' </summary>
    Private Sub TextBox17_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox17.Validated
        If Not cmdGrabar.Enabled = True Then
            Exit Sub
        End If
        If TextBox17.Text.Length = 0 Then
            Exit Sub
        End If
        Label31.Text = ""
        TextBox17.Tag = sentFuncion.Validar_Tabla("CODSUCURSAL", "SUCURSAL", "NUMSUCURSAL", TextBox17.Text, EmpCodigo, True)
        If TextBox17.Tag = 0 Then
            Mensaje("Codigo no existe...Verifique!!!")
            TextBox17.Focus()
        Else
            Label31.Text = sentFuncion.Descripcion_Tabla("DESSUCURSAL", "SUCURSAL", "CODSUCURSAL", TextBox17.Tag, EmpCodigo, True)
        End If
    End Sub

    ''' <summary>
    ''' Loads the settings file next to the running assembly. Setting XmlResolver to Nothing stops
    ''' the document from resolving external resources. Only "add" children of configuration/Usuario
    ''' are read: a value of "1" maximizes the window, any other value leaves it normal, and the two
    ''' colour keys set the picker colours by name.
    ''' </summary>
    Sub Configuraciones()
        Dim myAssembly As System.Reflection.Assembly
        myAssembly = System.Reflection.Assembly.GetExecutingAssembly
        Dim myAssemblyFullName As String = myAssembly.Location
        Dim Carpeta As String
        Carpeta = myAssemblyFullName
        Carpeta = System.IO.Path.GetDirectoryName(myAssemblyFullName)

        Dim fiXmlDocument As IO.FileInfo
        fiXmlDocument = New IO.FileInfo(Carpeta & "\ElriVo.xml")
        Dim xmlDoc As New Xml.XmlDocument
        xmlDoc.XmlResolver = Nothing
        xmlDoc.Load(fiXmlDocument.FullName)
        Dim node As Xml.XmlNode
        ' Recorre los nodos Hijo de CONFIGURATION y obtiene las APPSETTINGS
        For Each node In xmlDoc("configuration")("Usuario")
            If node.Name = "add" Then
                If node.Attributes.GetNamedItem("key").Value = "EntregaMercaderiaRemision" Then
                    If node.Attributes.GetNamedItem("value").Value = "1" Then
                        Me.WindowState = FormWindowState.Maximized
                    Else
                        Me.WindowState = FormWindowState.Normal
                    End If
                End If
                If node.Attributes.GetNamedItem("key").Value = "EntregaMercaderiaRemisionColor1" Then
                    TopLeftColor.Color = System.Drawing.Color.FromName(node.Attributes.GetNamedItem("value").Value.ToString)
                End If
                If node.Attributes.GetNamedItem("key").Value = "EntregaMercaderiaRemisionColor2" Then
                    BottomRightColor.Color = System.Drawing.Color.FromName(node.Attributes.GetNamedItem("value").Value.ToString)
                End If
            End If
        Next

    End Sub

    ''' <summary>
    ''' Reopens the same file and updates only the "add" nodes that already exist; a missing key is
    ''' not added. The window state is saved as "1" or "0", the colours come from Color1 and Color2,
    ''' and the whole document is then saved again.
    ''' </summary>
    Private Sub _Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs)
        Dim myAssembly As System.Reflection.Assembly
        myAssembly = System.Reflection.Assembly.GetExecutingAssembly
        Dim myAssemblyFullName As String = myAssembly.Location
        Dim Carpeta As String
        Carpeta = myAssemblyFullName
        Carpeta = System.IO.Path.GetDirectoryName(myAssemblyFullName)
        Dim fiXmlDocument As IO.FileInfo
        fiXmlDocument = New IO.FileInfo(Carpeta & "\ElriVo.xml")
        Dim xmlDoc As New Xml.XmlDocument
        xmlDoc.XmlResolver = Nothing
        xmlDoc.Load(fiXmlDocument.FullName)
        Dim node As Xml.XmlNode
        For Each node In xmlDoc("configuration")("Usuario")
            If node.Name = "add" Then
                If node.Attributes.GetNamedItem("key").Value = "EntregaMercaderiaRemision" Then
                    If Me.WindowState = FormWindowState.Maximized Then
                        node.Attributes.GetNamedItem("value").Value = "1"
                    Else
                        node.Attributes.GetNamedItem("value").Value = "0"
                    End If
                End If
                If node.Attributes.GetNamedItem("key").Value = "EntregaMercaderiaRemisionColor1" Then
                    node.Attributes.GetNamedItem("value").Value = Color1
                End If
                If node.Attributes.GetNamedItem("key").Value = "EntregaMercaderiaRemisionColor2" Then
                    node.Attributes.GetNamedItem("value").Value = Color2
                End If
            End If
        Next
        xmlDoc.Save(fiXmlDocument.FullName)


    End Sub

    ''' <summary>
    ''' In entry mode, scrolling the grid moves focus to the code box.
    ''' </summary>
    Private Sub dgDetalle_Scroll(ByVal sender As Object, ByVal e As System.EventArgs) Handles dgDetalle.Scroll
        If Not Me.cmdGrabar.Enabled Then
            Exit Sub
        End If
        TextBox9.Focus()
    End Sub

    Private Sub TxtMoneda4_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda4.KeyPress

    End Sub

    ''' <summary>
    ''' txtFocus.Text works as a state flag. With "linea", the text is changed to
    ''' "agregarNuevoDetalle()" before agregarDetalle runs. If it has not become "nolimpia" after
    ''' that call, the second test below also matches, so agregarNuevoDetalle runs in the same pass.
    ''' Trace: "linea", then agregarDetalle, text unchanged, then agregarNuevoDetalle, then focus to
    ''' TxtMoneda2.
    ''' </summary>
    Private Sub txtFocus_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtFocus.GotFocus
        If txtFocus.Text = "linea" Then
            txtFocus.Text = "agregarNuevoDetalle()"
            agregarDetalle()
            If txtFocus.Text = "nolimpia" Then Exit Sub
            TxtMoneda2.Focus()
        End If
        If txtFocus.Text = "agregarNuevoDetalle()" Then
            agregarNuevoDetalle()
            TxtMoneda2.Focus()
        End If
        If txtFocus.Text = "nolimpia" Then
            TxtMoneda2.Focus()
        End If
    End Sub

    ''' <summary>
    ''' Searches detEntrega row by row for the first "codigo" equal to the text. Linea gets its
    ''' 1-based position: with codes A, B, C, typing B gives Linea 2. If there is no match, a
    ''' message is shown, focus stays and Linea is unchanged. EstadoDetalle is set to 2 before the
    ''' search, even when no code matches.
    ''' </summary>
    Private Sub TextBox9_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox9.Validated
        Dim i As Integer
        Dim Encontrado As Integer
        Dim longi As Integer
        If TextBox9.Text = "" Then
            Exit Sub
        Else
            EstadoDetalle = 2

            Encontrado = 0
            longi = detEntrega.Rows.Count
            For i = 1 To longi
                If detEntrega.Rows(i - 1)("codigo") = TextBox9.Text Then
                    Encontrado = 1
                    Linea = i
                    Exit For
                End If
            Next
            If Encontrado = 0 Then
                Mensaje("Codigo no existe en el Comprobante")
                TextBox9.Focus()
                Exit Sub
            End If
            CargarLinea()

        End If

    End Sub

    Private Sub TextBox9_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox9.KeyPress
        Dim keyAscii As Short = Asc(e.KeyChar)
        If keyAscii = System.Windows.Forms.Keys.Enter Then
            TxtMoneda4.Focus()
        End If
        If keyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Down goes to the save button only when CheckBox1 is checked; otherwise focus stays on the
    ''' box.
    ''' </summary>
    Private Sub CheckBox1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs)
        Select Case e.KeyCode
            Case System.Windows.Forms.Keys.Up
                TextBox4.Focus()
            Case System.Windows.Forms.Keys.Down
                If CheckBox1.Checked Then
                    Me.cmdGrabar.Focus()
                Else
                    CheckBox1.Focus()
                End If
        End Select

    End Sub

    ''' <summary>
    ''' Same allowed characters as TextBox17. '*' runs buscar_tabla with NUMSUCURSAL as the key
    ''' column, so the returned key is a branch number.
    ''' </summary>
    Private Sub TextBox8_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox8.KeyPress
        Dim keyAscii As Short = Asc(e.KeyChar)
        Dim Letras = "abcdefghijklmnñopqrstuvwxyzABCDEFGHIJKLMNÑOPQRSTUVWXYZáéíóúÁÉÍÓÚ/&#@0123456789" &
          Chr(System.Windows.Forms.Keys.Back) & Chr(System.Windows.Forms.Keys.Enter) & " " & "*"
        If InStr(Letras, Chr(keyAscii), CompareMethod.Text) = Nothing Then
            keyAscii = 0
        Else
            If keyAscii = System.Windows.Forms.Keys.Enter Then
                TxtMoneda2.Focus()
            End If
            If keyAscii = 42 Then
                keyAscii = 0
                buscar_tabla("SUCURSAL", "CODSUCURSAL", "NUMSUCURSAL", "DESSUCURSAL")
                If Campo_clave_tablas <> "0" Then
                    ' Both reads filter on NUMSUCURSAL equal to the returned number: Text gets the
                    ' number and Tag gets the matching CODSUCURSAL.
                    TextBox8.Text = sentFuncion.Descripcion_Tabla("NUMSUCURSAL", "SUCURSAL", "NUMSUCURSAL", Campo_clave_tablas, EmpCodigo, True)
                    TextBox8.Tag = sentFuncion.Descripcion_Tabla("CODSUCURSAL", "SUCURSAL", "NUMSUCURSAL", Campo_clave_tablas, EmpCodigo, True)
                End If
            End If
        End If
        If keyAscii = 0 Then
            e.Handled = True
        End If

    End Sub
    Sub InformeEntregas()

        Dim sentfunsis As New Funcion.Sistema()
        Dim sentinforme As New SentInformes.Informes()
        Dim VerInformes As New VerInformes
        Dim path As String
        path = sentfunsis.AppPath(False)
        Try
            Dim carpeta As String = path.Substring(path.Length - 3, 3)
            If carpeta = "bin" Then
                path = path.Substring(0, path.Length - 4)
            End If
        Finally
        End Try


    End Sub
End Class
End Namespace

' Data-entry form for recording factory production receipts against a branch, supplier, voucher
' type and date, with detail lines kept in the in-memory `dtProduccion` table. `Nuevo` prepares a
' blank receipt with defaults. `Grabar` checks every header field and the detail table in a fixed
' order, inserts through `sentIngresoProductoFabrica`, reloads the record and offers to print it.
' `Eliminar` and `Cancelar` return the form to its idle state. The key handlers chain the fields
' in one sequence: Enter or Down moves forward, Up moves back, and `*` opens a lookup that fills a
' field's `Tag` with the key and its `Text` with the visible number.
Namespace Stock
Partial Public Class IngresoProductoFabrica
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Persistence object; `Grabar` inserts through it and `Eliminar` deletes through it, passing
    ''' the header values together with `dtProduccion`.
    ''' </summary>
    Dim sentIngresoProductoFabrica As SentIngresoProductoFabrica.IngresoProductoFabrica
    ''' <summary>
    ''' Detail lines of the receipt, created by `MakeTableProduccion` in the constructor; `Grabar`
    ''' refuses to save while it has no rows.
    ''' </summary>
    Dim dtProduccion As DataTable
    ''' <summary>
    ''' Set to True after every successful save, delete or cancel, before the form is refreshed.
    ''' </summary>
    Dim CargarDatos As Boolean
    Dim canDecimalesRedondeo As Integer
    Dim usuario As String
    ''' <summary>
    ''' Parent branch of the selected branch, filled by `TextBox8_Validated` and sent to `Insertar`
    ''' beside the branch's own code.
    ''' </summary>
    Dim codSucursalPertenece As Long
    Dim dtCodigo, dtDescripcion, dtDatos As DataTable
    Dim Color1, Color2 As String
    Dim decimales As Integer

    Public Sub New()
        InitializeComponent()
        ' The detail table must exist before any line is added or any save checks its row count.
        MakeTableProduccion()
    End Sub

    Friend WithEvents Label91 As System.Windows.Forms.Label
    Friend WithEvents Label89 As System.Windows.Forms.Label
    Friend WithEvents Label88 As System.Windows.Forms.Label
    Friend WithEvents WinPopup1 As WinPopup.WinPopup
    Friend WithEvents TextBox1 As System.Windows.Forms.TextBox
    Friend WithEvents Label30 As System.Windows.Forms.Label
    Friend WithEvents TextBox8 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox2 As System.Windows.Forms.TextBox
    Friend WithEvents Label19 As System.Windows.Forms.Label
    Friend WithEvents TextBox3 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox4 As System.Windows.Forms.Label
    Friend WithEvents Label20 As System.Windows.Forms.Label
    Friend WithEvents TxtMoneda3 As TxtMoneda.TxtMoneda
    Friend WithEvents TextBox7 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox11 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox6 As System.Windows.Forms.TextBox
    Friend WithEvents TxtMoneda1 As TxtMoneda.TxtMoneda
    Friend WithEvents TxtMoneda2 As TxtMoneda.TxtMoneda
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents TxtMoneda4 As TxtMoneda.TxtMoneda
    Friend WithEvents Fecha1 As Fecha.Fecha
    Friend WithEvents cmdNuevo As System.Windows.Forms.Button
    Friend WithEvents cmdGrabar As System.Windows.Forms.Button

    ''' <summary>
    ''' Clears the form and fills the defaults: the session branch, today's date, the current user
    ''' and the base currency; it then disables the buttons and leaves the save button in insert
    ''' mode.
    ''' </summary>
    Private Sub Nuevo()
        Limpiar()

        TextBox8.Text = funcion.Descripcion_Tabla("NUMSUCURSAL", "SUCURSAL", "CODSUCURSAL", (SucCodigo), EmpCodigo)
        TextBox8.Tag = SucCodigo
        Label30.Text = funcion.Descripcion_Tabla("DESSUCURSAL", "SUCURSAL", "CODSUCURSAL", (SucCodigo), EmpCodigo)
        Fecha1.Text = Now.ToShortDateString
        Label89.Visible = False
        Label91.Visible = False

        usuario = funcion.Descripcion_Tabla("DESUSUARIO", "USUARIO", "CODUSUARIO", (UsuCodigo), EmpCodigo)
        Label88.Text = usuario
        DeshabilitarBotones()

        ' `Grabar` inserts only while the button shows exactly this caption, so this resets the
        ' form to insert mode.
        cmdGrabar.Text = "&Grabar"

        ' The currency code is looked up from its number `MONEDA1` and kept in `Tag`; the number
        ' and description shown are then read back by that code, so all three always agree.
        TextBox6.Tag = funcion.Validar_Tabla("CODMONEDA", "MONEDA", "NUMMONEDA", MONEDA1, (EmpCodigo))
        TextBox6.Text = funcion.Descripcion_Tabla("NUMMONEDA", "MONEDA", "CODMONEDA", Val(TextBox6.Tag), EmpCodigo)
        Label13.Text = funcion.Descripcion_Tabla("DESMONEDA", "MONEDA", "CODMONEDA", Val(TextBox6.Tag), EmpCodigo)

        MonedaCotizacion()
        DecimalMoneda()

        TextBox8.Focus()
    End Sub

    ''' <summary>
    ''' Checks branch, supplier, voucher type, voucher number, date, closing date and detail lines
    ''' in that order; the first failure shows a message, focuses the field and stops. On success it
    ''' inserts, reloads and offers to print.
    ''' </summary>
    Private Sub Grabar()
        If TextBox8.Text = "" Then
            Mensaje("Ingrese una Sucursal", WinPopup1)
            TextBox8.Focus()
            Exit Sub
        End If

        ' The supplier counts as chosen only when a lookup or validation has put a non-zero key in
        ' `Tag`; typed text alone does not pass.
        If TextBox2.Tag = 0 Then
            Mensaje("Ingrese un Proveedor", WinPopup1)
            TextBox2.Focus()
            Exit Sub
        End If

        If TextBox3.Text = "" Then
            Mensaje("Ingrese un Tipo de Comprobante", WinPopup1)
            TextBox3.Focus()
            Exit Sub
        End If

        If TextBox4.Text = "" Then
            Mensaje("Ingrese un Número de Comprobante", WinPopup1)
            TextBox4.Focus()
            Exit Sub
        End If

        If Not IsDate(Fecha1.FechaCadena) Then
            Mensaje("Ingrese una fecha", WinPopup1)
            Fecha1.Focus()
            Exit Sub
        End If

        ' Dates that `ControlFechaCierre` rejects are cleared so the user has to enter a new date
        ' before trying again.
        If Not ControlFechaCierre(Fecha1.FechaCadena) Then
            Mensaje("Verifique la Fecha ingresada, debe ser mayor a la Fecha de Cierre actual", WinPopup1)
            Fecha1.Text = ""
            Fecha1.Focus()
            Exit Sub
        End If

        If dtProduccion.Rows.Count = 0 Then
            Mensaje("El comprobante número " + TextBox4.Text + " no contiene lineas de Detalle ", WinPopup1)
            TextBox7.Focus()
            Exit Sub
        End If

        If cmdGrabar.Text = "&Grabar" Then
            ' `Insertar` returns the new record key, which becomes the receipt number in
            ' `TextBox1`; the session IP is stored with the record.
            TextBox1.Text = CStr(sentIngresoProductoFabrica.Insertar(UsuCodigo, EmpCodigo, CInt(TextBox8.Tag), codSucursalPertenece, TextBox2.Tag, TextBox3.Tag, Fecha1.FechaCadena, TextBox6.Tag, TxtMoneda1.TxtMonedaBase, TxtMoneda2.TxtMonedaBase, dtProduccion, IpMaquina)) 'cambio para obtener ip
            ' A key of 0 or less means the insert failed. The method stops here, so the buttons
            ' and the form stay in entry mode and the user can retry.
            If Val(TextBox1.Text) > 0 Then
                Mensaje("Registro guardado correctamente", WinPopup1)
            Else
                Mensaje("El registro no se ha guardado", WinPopup1)
                Exit Sub
            End If
        End If

        HabilitarBotones()
        cmdNuevo.Focus()
        CargarDatos = True

        ' With the modification caption, no insert runs in this method; the caption is only set
        ' back so the next save inserts. Otherwise the new record is reloaded by its key, so the
        ' form shows what was stored.
        If cmdGrabar.Text = "&Grabar Mod." Then
            cmdGrabar.Text = "&Grabar"
        Else
            AsignarDataBindsBuscar(TextBox1.Text)
        End If

        Imprimir()
    End Sub

    ''' <summary>
    ''' Asks for confirmation and, only on Yes, discards the entry and returns the form to its idle,
    ''' browsing state.
    ''' </summary>
    Private Sub Cancelar()
        If MsgBox("¿Desea cancelar la operación?", MsgBoxStyle.YesNo + MsgBoxStyle.Question, "Ingreso de Producción de Derivados") = MsgBoxResult.Yes Then
            Mensaje("Operación Cancelada", WinPopup1)
            Limpiar()
            HabilitarBotones()
            CargarDatos = True
            VerificarDatos()
            cmdNuevo.Focus()
        End If
    End Sub

    ''' <summary>
    ''' Deletes the receipt currently shown after a closing-date check on its stored date and a
    ''' confirmation; `Val` of an empty number gives 0, so with no receipt loaded nothing happens.
    ''' </summary>
    Private Sub Eliminar()
        If Val(TextBox1.Text) = 0 Then Exit Sub

        ' The date is read from the database as dd/mm/yyyy (style 103), or as an empty string when
        ' it is null. The check therefore uses the stored date, not whatever is typed in `Fecha1`.
        Dim fechaComprobante As Object = funcion.Descripcion_Tabla("ISNULL(CONVERT(VARCHAR(10),FECHACOMPROBANTE,103),'')", "PRODUCCIONINGRESOPRODUCTOFABRICA", "CODINGRESOPROTER", Val(TextBox1.Text), EmpCodigo)

        If Not ControlFechaCierre(fechaComprobante) Then
            Mensaje("No es posible eliminar, La fecha del Movimiento es menor a la Fecha de Cierre actual", WinPopup1)
            Exit Sub
        End If
        If MsgBox("¿Desea eliminar este comprobante?", MsgBoxStyle.YesNo + MsgBoxStyle.Question, "Ingreso de Producción de Derivados") = MsgBoxResult.Yes Then
            ' The full header and detail table are passed along with the key; a False result keeps
            ' the record on screen.
            If sentIngresoProductoFabrica.Eliminar(Val(TextBox1.Text), TextBox4.Text, UsuCodigo, EmpCodigo, CInt(TextBox8.Tag), TextBox2.Tag, TextBox3.Tag, Fecha1.FechaCadena, TextBox6.Tag, TxtMoneda1.TxtMonedaBase, TxtMoneda2.TxtMonedaBase, dtProduccion) Then

                Mensaje("Registro eliminado correctamente", WinPopup1)
                Limpiar()
                CargarDatos = True
                VerificarDatos()
            Else
                Mensaje("El registro no se ha eliminado", WinPopup1)
            End If
        End If
        cmdNuevo.Focus()
    End Sub

    ''' <summary>
    ''' Printing is skipped with a notice when no printer is configured, that is when the name is
    ''' empty or "0".
    ''' </summary>
    Private Sub Imprimir()

        If nomImpresora = "" Or nomImpresora = "0" Then
            Mensaje("Comprobante no impreso", WinPopup1)
            Exit Sub
        End If

        If MsgBox("¿Desea imprimir este comprobante?", MsgBoxStyle.YesNo + MsgBoxStyle.Question, "Ingreso de Producción ") = MsgBoxResult.Yes Then
            Mensaje("Imprimiendo comprobante", WinPopup1)

            reporte = New Reportes.impIngresoProductoFabrica()
            ' The report data is rebuilt from the saved record key, so printing reflects the
            ' database, not the controls; rounding uses `canDecimalesRedondeo`.
            reporte.SetDataSource(informe.ImpIngresoProductoFabrica(Val(TextBox1.Text), canDecimalesRedondeo))
            reporte.PrintOptions.PrinterName = nomImpresora
            ' Prints one uncollated copy; a start and end page of 0 prints the whole report.
            reporte.PrintToPrinter(1, False, 0, 0)
        End If

    End Sub

    ''' <summary>
    ''' Characters not in `StringCadena` are discarded. Enter moves to the voucher type, and `*`
    ''' opens the branch lookup and is itself swallowed.
    ''' </summary>
    Private Sub TextBox8_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox8.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        If InStr(StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else
            If KeyAscii = 13 Then TextBox3.Focus()
            If KeyAscii = 42 Then
                Buscar_Tabla("SUCURSAL", "DESSUCURSAL", "CODSUCURSAL", "NUMSUCURSAL", "Buscar Sucursal", "", "", "", "", "", "", "", "", "", "", "", "", "", 0, "100")
                ' A zero key means the lookup was closed without a choice, so the current branch
                ' is kept.
                If Campo_clave_tablas <> 0 Then
                    TextBox8.Tag = Campo_clave_tablas
                    TextBox8.Text = Campo_numero_tablas
                    Label30.Text = Campo_descripcion_tablas
                End If
                e.Handled = True
            End If
        End If
        If KeyAscii = 0 Then e.Handled = True
    End Sub

    ''' <summary>
    ''' Same pattern as the branch field: filtered keys, Enter to the supplier, and `*` to look up a
    ''' voucher type, whose description goes to `Label20`.
    ''' </summary>
    Private Sub TextBox3_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox3.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        If InStr(StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else
            If KeyAscii = 13 Then TextBox2.Focus()
            If KeyAscii = 42 Then
                Buscar_Tabla("TIPOCOMPROBANTE", "DESCOMPROBANTE", "CODCOMPROBANTE", "NUMTIPOCOMPRO", "Buscar Comprabante", "", "", "", "", "", "", "", "", "", "", "", "", "", 0, "100")
                If Campo_clave_tablas <> 0 Then
                    TextBox3.Tag = Campo_clave_tablas
                    TextBox3.Text = Campo_numero_tablas
                    Label20.Text = Campo_descripcion_tablas
                End If
                e.Handled = True
            End If
        End If
        If KeyAscii = 0 Then e.Handled = True
    End Sub

    Private Sub TextBox2_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox2.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        If InStr(StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else
            If KeyAscii = 13 Then Fecha1.Focus()
            If KeyAscii = 42 Then
                ' The supplier lookup also shows name, ID number and tax number columns to help
                ' pick the right row.
                Buscar_Tabla("PROVEEDOR", "APELLIDO", "CODPROVEEDOR", "NUMPROVEEDOR", "Buscar Proveedor", "", "", "", "NOMBRE", "Nombre", "NUMCEDULA", "DNI", "RUC", "RUC", "", "", "", "", 0, "100")
                If Campo_clave_tablas <> 0 Then
                    TextBox2.Tag = Campo_clave_tablas
                    TextBox2.Text = Campo_numero_tablas
                    ' The label shows the trimmed "surname name", read again by key instead of
                    ' using the lookup's description column.
                    Label19.Text = funcion.Descripcion_Tabla("RTRIM(APELLIDO)+' '+RTRIM(NOMBRE)", "PROVEEDOR", "CODPROVEEDOR", Campo_clave_tablas, EmpCodigo)
                End If
                e.Handled = True
            End If
        End If
        If KeyAscii = 0 Then e.Handled = True
    End Sub

    Private Sub Fecha1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Fecha1.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        ' The date field uses its own allowed set (digits, slash, asterisk, backspace, Enter and
        ' space) instead of `StringCadena`; `*` shows the control's own help message.
        Dim CaddenaFecha As String = "0123456789/*" & vbBack & vbCr & " "
        If InStr(CaddenaFecha, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else
            If KeyAscii = 13 Then TextBox7.Focus()
            If KeyAscii = 42 Then
                Mensaje(Fecha1.Mensaje, WinPopup1)
            End If
        End If
        If KeyAscii = 0 Then e.Handled = True
    End Sub

    ''' <summary>
    ''' Voucher type for the production order. The lookup fills only the code and number, with no
    ''' description label, and Enter moves to the order number.
    ''' </summary>
    Private Sub TextBox7_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox7.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        If InStr(StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else
            If KeyAscii = 13 Then TextBox11.Focus()
            If KeyAscii = 42 Then
                Buscar_Tabla("TIPOCOMPROBANTE", "DESCOMPROBANTE", "CODCOMPROBANTE", "NUMTIPOCOMPRO", "Buscar Comprabante", "", "", "", "", "", "", "", "", "", "", "", "", "", 0, "100")
                If Campo_clave_tablas <> 0 Then
                    TextBox7.Tag = Campo_clave_tablas
                    TextBox7.Text = Campo_numero_tablas
                End If
                e.Handled = True
            End If
        End If
        If KeyAscii = 0 Then e.Handled = True
    End Sub

    Private Sub TextBox11_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox11.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        ' Only digits, `*`, Enter and backspace are accepted for the order number.
        Dim CaddenaNumerica As String = "0123456789*" & vbCr & vbBack
        If InStr(CaddenaNumerica, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else
            ' VB binds each Else to the nearest If. With a number, Enter goes to the first amount
            ' field; when empty, it goes to save if that button is enabled, otherwise to New.
            If KeyAscii = 13 Then If TextBox11.Text <> "" Then TxtMoneda3.Focus() Else If cmdGrabar.Enabled Then cmdGrabar.Focus() Else cmdNuevo.Focus()
            If KeyAscii = 42 Then

                ' With no voucher type chosen, the search covers the supplier's orders of every
                ' type, and picking one also fills the voucher type from the order. Otherwise the
                ' search is limited to that type.
                If TextBox7.Text = "" Then
                    ' One row per order detail line, showing product barcode and name, order type
                    ' and number, date, quantity, and "SI" when any production-entry detail row
                    ' already references the order. A missing supplier gives `Val` 0, so the
                    ' filter becomes supplier 0.
                    Buscar_Tabla("ORDENPRODUCCIONFABRICA OP INNER JOIN TIPOCOMPROBANTE T ON OP.CODCOMPROBANTE = T.CODCOMPROBANTE " +
                                 "INNER JOIN ORDENPRODUCCIONDETALLEFABRICA OPD ON OPD.CODORDENPRODUCCION = OP.CODORDENPRODUCCION " +
                                 "INNER JOIN PRODUCTOS P ON OPD.CODPRODUCTO = P.CODPRODUCTO",
                                 "RTRIM(P.CODIGOBARRA) + ' - ' + RTRIM(P.DESPRODUCTO)", "OP.CODORDENPRODUCCION", "RTRIM(T.NUMTIPOCOMPRO) +' - '+ CAST(OP.NUMEROOP AS VARCHAR(9))",
                                 "Buscar Orden de Producción de Derivados",
                                 "OP.CODPROVEEDOR = " + CStr(Val(TextBox2.Tag)) + " AND OP.CODEMPRESA = ", "", "", "CONVERT(VARCHAR(10), OP.FECHAOP, 103)", "Fecha", "OPD.CANTIDAD", "Cantidad", "(CASE WHEN (SELECT COUNT(*) FROM PRODUCCIONINGRESOPRODUCTODETFABRICA PIPD WHERE PIPD.CODORDENPRODUCCION = OP.CODORDENPRODUCCION) > 0 THEN 'SI' ELSE 'NO' END)", "Ingresado",
                                 "", "", "", "", 0, "100")

                    If Campo_clave_tablas <> 0 Then
                        ' The voucher type code is taken from the chosen order, and its number is
                        ' then read by that code, so `TextBox7` always matches the order.
                        TextBox7.Tag = funcion.Validar_Tabla("CODCOMPROBANTE", "ORDENPRODUCCIONFABRICA", "CODORDENPRODUCCION", Campo_clave_tablas, (EmpCodigo))
                        TextBox7.Text = funcion.Descripcion_Tabla("NUMTIPOCOMPRO", "TIPOCOMPROBANTE", "CODCOMPROBANTE", Val(TextBox7.Tag), EmpCodigo)
                        TextBox11.Tag = Campo_clave_tablas
                        TextBox11.Text = funcion.Descripcion_Tabla("NUMEROOP", "ORDENPRODUCCIONFABRICA", "CODORDENPRODUCCION", Campo_clave_tablas, EmpCodigo)
                    End If
                Else
                    Buscar_Tabla("ORDENPRODUCCIONFABRICA OP INNER JOIN TIPOCOMPROBANTE T ON OP.CODCOMPROBANTE = T.CODCOMPROBANTE " +
                                 "INNER JOIN ORDENPRODUCCIONDETALLEFABRICA OPD ON OPD.CODORDENPRODUCCION = OP.CODORDENPRODUCCION " +
                                 "INNER JOIN PRODUCTOS P ON OPD.CODPRODUCTO = P.CODPRODUCTO",
                                 "RTRIM(P.CODIGOBARRA) + ' - ' + RTRIM(P.DESPRODUCTO)", "OP.CODORDENPRODUCCION", "RTRIM(T.NUMTIPOCOMPRO) +' - '+ CAST(OP.NUMEROOP AS VARCHAR(9))",
                                 "Buscar Orden de Producción ",
                                 "OP.CODCOMPROBANTE = " + CStr(Val(TextBox7.Tag)) + " AND OP.CODPROVEEDOR = " + CStr(Val(TextBox2.Tag)) + " AND OP.CODEMPRESA = ", "", "", "CONVERT(VARCHAR(10), OP.FECHAOP, 103)", "Fecha", "OPD.CANTIDAD", "Cantidad", "(CASE WHEN (SELECT COUNT(*) FROM PRODUCCIONINGRESOPRODUCTODETFABRICA PIPD WHERE PIPD.CODORDENPRODUCCION = OP.CODORDENPRODUCCION) > 0 THEN 'SI' ELSE 'NO' END)", "Ingresado",
                                 "", "", "", "", 0, "100")

                    If Campo_clave_tablas <> 0 Then
                        TextBox11.Tag = Campo_clave_tablas
                        TextBox11.Text = funcion.Descripcion_Tabla("NUMEROOP", "ORDENPRODUCCIONFABRICA", "CODORDENPRODUCCION", Campo_clave_tablas, EmpCodigo)
                    End If
                End If

                e.Handled = True
            End If
        End If
        If KeyAscii = 0 Then e.Handled = True
    End Sub

    Private Sub TxtMoneda3_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda3.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        ' Enter moves on to the second amount; the KeyAscii 0 check never fires here because
        ' nothing sets it to 0.
        If KeyAscii = 13 Then TxtMoneda4.Focus()
        If KeyAscii = 0 Then e.Handled = True
    End Sub

    Private Sub TxtMoneda4_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda4.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        ' Enter on the last field adds the typed line to `dtProduccion` through
        ' `AgregarProduccion`.
        If KeyAscii = 13 Then AgregarProduccion()
        If KeyAscii = 0 Then e.Handled = True
    End Sub


    ''' <summary>
    ''' The arrow keys walk the same field order as Enter, wrapping between the first field and the
    ''' last amount field at both ends.
    ''' </summary>
    Private Sub TextBox8_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox8.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TxtMoneda4.Focus()
            Case Keys.Down
                TextBox3.Focus()
        End Select

    End Sub

    Private Sub TextBox3_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox3.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox8.Focus()
            Case Keys.Down
                TextBox2.Focus()
        End Select
    End Sub

    Private Sub TextBox2_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox2.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox3.Focus()
            Case Keys.Down
                Fecha1.Focus()
        End Select
    End Sub

    Private Sub Fecha1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Fecha1.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox2.Focus()
            Case Keys.Down
                TextBox7.Focus()
        End Select
    End Sub

    Private Sub TextBox7_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox7.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                Fecha1.Focus()
            Case Keys.Down
                TextBox11.Focus()
        End Select
    End Sub

    Private Sub TextBox11_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox11.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox7.Focus()
            Case Keys.Down
                TxtMoneda3.Focus()
        End Select
    End Sub

    Private Sub TxtMoneda3_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtMoneda3.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox11.Focus()
            Case Keys.Down
                TxtMoneda4.Focus()
        End Select
    End Sub

    ''' <summary>
    ''' Down wraps back to the branch, closing the cycle.
    ''' </summary>
    Private Sub TxtMoneda4_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtMoneda4.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TxtMoneda3.Focus()
            Case Keys.Down
                TextBox8.Focus()
        End Select
    End Sub
    ''' <summary>
    ''' Shows whatever message the dependent-code validation returns, then works out the branch's
    ''' parent. When that is null, `ISNULL` gives 0 and the branch counts as its own parent: for
    ''' branch 5 with no parent, `codSucursalPertenece` becomes 5.
    ''' </summary>
    Private Sub TextBox8_Validated(sender As Object, e As EventArgs) Handles TextBox8.Validated
        Mensaje(funcion.validacion_codigo_tabla_dependiente(cmdGrabar, TextBox8, Label30, "CODSUCURSAL", "SUCURSAL", "DESSUCURSAL", "NUMSUCURSAL", EmpCodigo), WinPopup1)
        If TextBox8.Text <> "" Then
            codSucursalPertenece = funcion.Validar_Tabla("ISNULL(CODSUCURSALPERTENECE, 0)", "SUCURSAL", "CODSUCURSAL", (Val(TextBox8.Tag)), (EmpCodigo))
            If codSucursalPertenece = 0 Then codSucursalPertenece = TextBox8.Tag
        End If
    End Sub

    ''' <summary>
    ''' Validates the typed supplier number and fills `Label19` with the trimmed "surname name", the
    ''' same way the lookup does.
    ''' </summary>
    Private Sub TextBox2_Validated(sender As Object, e As EventArgs) Handles TextBox2.Validated
        Mensaje(funcion.validacion_codigo_tabla_dependiente(cmdGrabar, TextBox2, Label19, "CODPROVEEDOR", "PROVEEDOR", "RTRIM(APELLIDO)+' '+RTRIM(NOMBRE)", "NUMPROVEEDOR", EmpCodigo), WinPopup1)
    End Sub

End Class
End Namespace

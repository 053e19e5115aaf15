' Handles keyboard navigation, focus and lookups for the transfer form. Each KeyPress handler
' reads the key's ASCII code: 13 (Enter) moves focus forward, 42 ('*') opens a search dialog and 0
' is swallowed. Search dialogs report the chosen key through the shared field Campo_clave_tablas,
' and callers read it after the dialog closes. The Validated handlers for the voucher type
' (TextBox3) and number (TextBox4) resolve codes, propose the next number and load an existing
' transfer. Detail-line actions are not done here: a command word is written into txtFocus and
' focus is sent there. Option Compare Text makes string comparisons such as cmdGrabar.Text =
' "&Grabar" case-insensitive.
Option Compare Text

Namespace stock
Partial Public Class TransferenciaCOPIA
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' The five detail-entry fields call MoverLinea with True when they gain focus and with False
    ''' when they lose it, so one helper handles both entering and leaving the detail line.
    ''' </summary>
    Private Sub TextBox9_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox9.GotFocus
        MoverLinea(sender, True)
    End Sub
    Private Sub TextBox10_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox10.GotFocus
        MoverLinea(sender, True)
    End Sub
    Private Sub txtmoneda3_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtMoneda3.GotFocus
        MoverLinea(sender, True)
    End Sub
    Private Sub txtmoneda4_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtMoneda4.GotFocus
        MoverLinea(sender, True)
    End Sub
    Private Sub txtmoneda6_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtMoneda6.GotFocus
        MoverLinea(sender, True)
    End Sub
    Private Sub TextBox9_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox9.LostFocus
        MoverLinea(sender, False)
    End Sub
    Private Sub TextBox10_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox10.LostFocus
        MoverLinea(sender, False)
    End Sub
    Private Sub txtmoneda3_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtMoneda3.LostFocus
        MoverLinea(sender, False)
    End Sub
    Private Sub txtmoneda4_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtMoneda4.LostFocus
        MoverLinea(sender, False)
    End Sub
    Private Sub txtmoneda6_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtMoneda6.LostFocus
        MoverLinea(sender, False)
    End Sub
    Private Sub Nuevo2_Click1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Nuevo2.Click
        ' The button does not add the detail itself. It puts a command word in txtFocus and
        ' focuses it, so the handler reacting to txtFocus does the work.
        txtFocus.Text = "agregarNuevoDetalle()"
        txtFocus.Focus()
    End Sub


    Private Sub Volcar2_Click1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Volcar2.Click
        ' "linea" is the same command that Enter sends from a non-empty TxtMoneda3 and from
        ' TxtMoneda6, so the button and the keyboard finish a detail line by the same path.
        txtFocus.Text = "linea"
        txtFocus.Focus()
    End Sub
    Private Sub Borrar2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Borrar2.Click
        EliminarDetalle()
    End Sub

#Region "Funcion de Busquedas"
    '/************Buscar en una tabla***********************'
    Public Sub buscar_tabla(ByVal nombre_tabla As String, ByVal campo_para_busqueda As String, ByVal nombre_campo_codigo As String, ByVal nombre_campo_numcodigo As String)
        Dim Frm_Buscar_Codigo As New BuscarCodigo
        Dim Funciones As New Funcion.Funcion
        ' The search arguments go into shared members of Principal, not onto the dialog. Only the
        ' window title is set on the dialog object itself.
        Principal.CodigoBus = nombre_campo_codigo
        Principal.DescripcionBus = campo_para_busqueda
        Principal.NumCodigoBus = nombre_campo_numcodigo
        Principal.NombretablaBus = nombre_tabla

        ' Resetting the key to "0" before showing the dialog means that cancelling leaves 0, which
        ' callers can read as "nothing chosen".
        Campo_clave_tablas = "0"
        Frm_Buscar_Codigo.Text = nombre_tabla
        Frm_Buscar_Codigo.ShowDialog()
        ' Only an OK result copies CodBuscar. Any other way of closing keeps the 0 set above.
        If Frm_Buscar_Codigo.DialogResult = DialogResult.OK Then
            Dim Resultados_Form_Buscar_Codigo As parametros = Frm_Buscar_Codigo.ResultadoBusqueda
            Campo_clave_tablas = Resultados_Form_Buscar_Codigo.CodBuscar
        End If
        ' A form shown with ShowDialog is not disposed when it closes, so it is disposed here
        ' after its result has been copied.
        Frm_Buscar_Codigo.Dispose()
    End Sub
    'fin funcion de busquedas
#End Region

#Region "CODIGO DEL HANDLE"

    ''' <summary>
    ''' Runs the product search, then binds TextBox9.Text to the NUMCODIGO column of the dataset
    ''' that DsRecorrerTabla returns for the chosen CODPRODUCTO (field CODIGOBARRA). After a cancel
    ''' the lookup runs with key 0.
    ''' </summary>
    Public Sub buscar()
        Dim ds As DataSet = New DataSet

        buscar_producto()
        ' WinForms rejects a second binding on the same property, so the old Text binding must be
        ' cleared before the new one is added.
        TextBox9.DataBindings.Clear()

        ds.Dispose()
        ds.Clear()

        ds = sentFuncion.DsRecorrerTabla("CODIGOBARRA", "PRODUCTOS", "CODPRODUCTO", Campo_clave_tablas, EmpCodigo)
        TextBox9.DataBindings.Add(New Binding("Text", ds, "Table.NUMCODIGO"))

    End Sub
    Public Sub buscar_producto()
        Dim Frm_Buscar_Codigo As New BuscarCodigo
        Dim Funciones As New Funcion.Funcion
        ' The product search joins PRODUCTOS with COLOR and TALLE. Each entry shows the trimmed
        ' product, color and size joined by " / ", for example "SHIRT / BLUE / M", and the barcode
        ' is used as the number column.
        Campo_clave_tablas = 0
        Principal.CodigoBus = "P.CODPRODUCTO"
        Principal.DescripcionBus = "RTRIM(P.DESPRODUCTO)+' / '+RTRIM(C.DESCOLOR)+' / '+RTRIM(T.DESTALLE)"
        Principal.NumCodigoBus = "P.CODIGOBARRA"
        Principal.NombretablaBus = "PRODUCTOS P, COLOR C, TALLE T"

        ' These conditions tie each product to its color and size rows within the same company.
        Frm_Buscar_Codigo.sentencia_where = "P.NUMCOLOR = C.NUMCOLOR AND P.NUMTALLE = T.NUMTALLE AND P.CODEMPRESA = C.CODEMPRESA AND P.CODEMPRESA = T.CODEMPRESA AND P.CODEMPRESA = "

        Frm_Buscar_Codigo.Text = "PRODUCTOS"
        Frm_Buscar_Codigo.ShowDialog()
        If Frm_Buscar_Codigo.DialogResult = DialogResult.OK Then
            Dim Resultados_Form_Buscar_Codigo As parametros = Frm_Buscar_Codigo.ResultadoBusqueda
            Campo_clave_tablas = Resultados_Form_Buscar_Codigo.CodBuscar
        End If
        Frm_Buscar_Codigo.Dispose()
    End Sub

#End Region


    Private Sub TextBox3_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox3.KeyPress
        ' Asc gives the typed character's code. 13 is Enter, 42 is '*' and 0 is the NUL character,
        ' which is marked handled.
        Dim Ascci_Key As Short = Asc(e.KeyChar)
        If Ascci_Key = 13 Then
            TextBox4.Focus()
        End If

        ' '*' searches only while cmdGrabar is enabled. Buscar_Tabla_Ultimo returns its results in
        ' the shared Campo_clave_tablas, Campo_numero_tablas and Campo_descripcion_tablas fields.
        ' A non-zero key fills the internal key (Tag), the visible code (Text) and the description
        ' (Label20).
        If Ascci_Key = 42 And cmdGrabar.Enabled = True Then
            Buscar_Tabla_Ultimo("TIPOCOMPROBANTE", "DESCOMPROBANTE", "CODCOMPROBANTE", "NUMTIPOCOMPRO", "", "", "", "", "", "", "", "", "", "", "", "", "", "")
            If Campo_clave_tablas <> 0 Then
                TextBox3.Tag = Campo_clave_tablas
                TextBox3.Text = Campo_numero_tablas
                Label20.Text = Campo_descripcion_tablas
            End If
            ' Marking the key handled keeps the '*' out of the text, even when the dialog was
            ' cancelled.
            e.Handled = True
        End If

        If Ascci_Key = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TextBox4_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox4.KeyPress
        Dim Ascci_Key As Short = Asc(e.KeyChar)
        ' Enter moves through the header in a fixed chain: TextBox3, TextBox4, TextBox5, then
        ' TextBox12.
        If Ascci_Key = 13 Then
            TextBox5.Focus()
        End If
        If Ascci_Key = 0 Then
            e.Handled = True
        End If

    End Sub

    Private Sub TextBox5_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox5.KeyPress
        Dim Ascci_Key As Short = Asc(e.KeyChar)
        ' 48 to 57 are the codes for the digits '0' to '9'. The length is checked before the typed
        ' digit is inserted, because the digit is added after this handler returns.
        If Ascci_Key >= 48 And Ascci_Key <= 57 Then
            If TextBox5.Text.Length = 2 Or TextBox5.Text.Length = 5 Then
                ' A digit, not Enter or backspace, appends a slash once the text is 2 or
                ' 5 characters long, building dd/mm/yyyy as the user types, e.g. "12" then "0"
                ' gives "12/0". The slash always goes at the end of the text, wherever the caret
                ' is.
                TextBox5.AppendText("/")
            End If
        End If
        If Ascci_Key = 13 Then
            TextBox12.Focus()
        End If
        If Ascci_Key = 0 Then
            e.Handled = True
        End If
    End Sub
    Private Sub TextBox6_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        Dim Ascci_Key As Short = Asc(e.KeyChar)
        ' '*' runs the MONEDA search, then rebinds TextBox6 to the currency number for the chosen
        ' CODMONEDA and trims the text. Enter goes to TxtMoneda1.
        If Ascci_Key = 42 Then
            Dim ds As DataSet = New DataSet

            buscar_tabla("MONEDA", "DESMONEDA", "CODMONEDA", "NUMMONEDA")
            TextBox6.DataBindings.Clear()

            ds.Dispose()
            ds.Clear()

            ' Val turns the shared key into a number, so a cancelled search ("0") looks up key 0.
            ds = sentFuncion.DsRecorrerTabla("NUMMONEDA", "MONEDA", "CODMONEDA", Val(Campo_clave_tablas), EmpCodigo)
            TextBox6.DataBindings.Add(New Binding("Text", ds, "Table.NUMCODIGO"))
            TextBox6.Text = TextBox6.Text.Trim
            e.Handled = True
        End If
        If Ascci_Key = 13 Then
            TxtMoneda1.Focus()
        End If
        If Ascci_Key = 0 Then
            e.Handled = True
        End If
    End Sub
    Private Sub TextBox9_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox9.KeyPress
        Dim Ascci_Key As Short = Asc(e.KeyChar)
        ' The '*' is always swallowed, but BuscarProductos runs only while cmdGrabar is enabled.
        If Ascci_Key = 42 Then
            If cmdGrabar.Enabled = True Then
                BuscarProductos()
                e.Handled = True
            End If

            e.Handled = True
        End If
        If Ascci_Key = 13 Then
            TxtMoneda3.Focus()
        End If
        If Ascci_Key = 0 Then
            e.Handled = True
        End If
    End Sub
    Private Sub TextBox9_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox9.KeyDown
        ' The Up and Down arrows cycle through TextBox9, TxtMoneda3, TxtMoneda4 and TxtMoneda6,
        ' and wrap from TxtMoneda6 back to TextBox9. TextBox10 sits outside this cycle: Up goes to
        ' TextBox9 and Down goes to TxtMoneda3.
        Select Case e.KeyCode
            Case Keys.Up
                TxtMoneda6.Focus()
            Case Keys.Down
                TxtMoneda3.Focus()
        End Select
    End Sub
    Private Sub TextBox10_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox10.KeyPress
        Dim Ascci_Key As Short = Asc(e.KeyChar)
        If Ascci_Key = 13 Then
            TxtMoneda3.Focus()
        End If
        If Ascci_Key = 0 Then
            e.Handled = True
        End If
    End Sub
    Private Sub TextBox10_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox10.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox9.Focus()
            Case Keys.Down
                TxtMoneda3.Focus()
        End Select
    End Sub
    Private Sub txtmoneda3_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda3.KeyPress
        Dim Ascci_Key As Short = Asc(e.KeyChar)
        If Ascci_Key = 13 Then
            ' Enter on an empty TxtMoneda3 leaves detail entry and goes to the save button.
            ' Otherwise it sends the "linea" command through txtFocus.
            If TxtMoneda3.Text = "" Then
                cmdGrabar.Focus()
            Else
                txtFocus.Text = "linea"
                txtFocus.Focus()
            End If
        End If
        If Ascci_Key = 0 Then
            e.Handled = True
        End If
    End Sub
    Private Sub txtmoneda3_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtMoneda3.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox9.Focus()
            Case Keys.Down
                TxtMoneda4.Focus()
        End Select
    End Sub
    Private Sub txtmoneda4_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda4.KeyPress
        Dim Ascci_Key As Short = Asc(e.KeyChar)
        If Ascci_Key = 13 Then
            TxtMoneda6.Focus()
        End If
        If Ascci_Key = 0 Then
            e.Handled = True
        End If
    End Sub
    Private Sub txtmoneda4_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtMoneda4.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TxtMoneda3.Focus()
            Case Keys.Down
                TxtMoneda6.Focus()
        End Select
    End Sub
    Private Sub txtmoneda6_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda6.KeyPress
        Dim Ascci_Key As Short = Asc(e.KeyChar)
        If Ascci_Key = 13 Then
            txtFocus.Text = "linea"
            txtFocus.Focus()
        End If
        If Ascci_Key = 0 Then
            e.Handled = True
        End If
    End Sub
    Private Sub txtmoneda6_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtMoneda6.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TxtMoneda4.Focus()
            Case Keys.Down
                TextBox9.Focus()
        End Select
    End Sub
    Private Sub TextBox3_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox3.Validated
        ' Only while editing is enabled: the code is upper-cased and resolved by Validar_Tabla to
        ' an internal key, which is kept in Tag. A key of 0 means the code does not exist; the
        ' handler then shows a message, returns focus and leaves Label20 blank.
        If cmdGrabar.Enabled = True Then

            'Verifica que Se Ingrese un Codigo de Tipo Comprobante'
            TextBox3.Text = TextBox3.Text.ToUpper
            Me.Label20.Text = ""
            TextBox3.Tag = sentFuncion.Validar_Tabla("CODCOMPROBANTE", "TIPOCOMPROBANTE", "NUMTIPOCOMPRO", TextBox3.Text, EmpCodigo, True)

            If TextBox3.Tag = 0 Then
                Mensaje("Codigo no existe...Verifique!!!")
                TextBox3.Focus()
                Exit Sub
            End If

            Label20.Text = sentFuncion.Descripcion_Tabla("DESCOMPROBANTE", "TIPOCOMPROBANTE", "NUMTIPOCOMPRO", TextBox3.Text, EmpCodigo, True)
            nomImpresora = ""
            Try
                ' Ultimo is queried with the voucher key, this machine's IP, the company and the
                ' branch. For each row read, the next number is ultimo + 1, but only in "&Grabar"
                ' mode; for example, 41 gives "42" in TextBox4. The printer is taken from every
                ' row, so the last row wins. If no rows come back, nomImpresora stays "" and
                ' TextBox4 is unchanged.
                dr = sentdetpc.Ultimo(CLng(TextBox3.Tag), Principal.IpMaquina, Principal.EmpCodigo, Principal.SucCodigo)

                Try
                    Do While dr.Read
                        If cmdGrabar.Text = "&Grabar" Then
                            numero = dr("ultimo") + 1
                            Me.TextBox4.Text = numero


                        End If

                        nomImpresora = dr("impresora")
                    Loop
                Catch ex As Exception
                    Mensaje("No se pudo leer el ultimo numero del comprobante: " & ex.Message)
                Finally
                    ' Read errors are reported, but the reader is always closed. The outer Try
                    ' also reports a failure in Ultimo, which leaves TextBox4 and nomImpresora
                    ' unchanged.
                    dr.Close()
                End Try
            Catch ex As Exception
                Mensaje("No se pudo obtener el ultimo numero del comprobante: " & ex.Message)
            End Try
        End If
    End Sub
    Private Sub TextBox4_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox4.Validated
        ' With editing enabled and the button reading "&Grabar", an existing number loads that
        ' transfer and a new number is only announced. With editing disabled, the field works as a
        ' query: the type must be given, and a matching transfer is loaded. With editing enabled
        ' under any other caption, nothing happens.
        If cmdGrabar.Enabled = True Then
            If cmdGrabar.Text = "&Grabar" Then

                If Me.TextBox4.Text.Length > 0 Then
                    Dim CodComprobante As Long = TextBox3.Tag
                    Dim CodCliente As Long = Me.sentFuncion.Validar_Tabla("CODtransferencia",
                                                                          "tranferencia",
                                                                          "NUMtransferencia",
                                                                          TextBox4.Text,
                                                                          EmpCodigo & " AND CODCOMPROBANTE = " & CodComprobante & " ",
                                                                          True)
                    If CodCliente = 0 Then
                        Mensaje("Codigo nuevo")

                    Else
                        If cmdGrabar.Text = "&Grabar" Then

                            ' TextBox1 must hold the transfer key before AsignarDataBindsBuscar
                            ' reads it back. CargarDatos is set before CargarDetalle runs.
                            Me.TextBox1.Text = CodCliente

                            If cmdGrabar.Enabled = True Then
                                Mensaje("Comprobante ya Existe..!!!")
                            End If
                            HabilitarBotones()
                            AsignarDataBindsBuscar(CLng(Me.TextBox1.Text))
                            CargarDatos = True
                            CargarDetalle()
                        End If
                    End If
                Else
                    Mensaje("Debe ingresar un numero de comprobante")
                    TextBox4.Focus()
                    Exit Sub
                End If
            End If

        Else
            If Me.TextBox4.Text.Length > 0 Then
                If TextBox3.Text.Length = 0 Then
                    Mensaje("Ingrese el Tipo de comprobante")
                    TextBox3.Focus()
                    Exit Sub
                End If

                Dim CodComprobante As Long = TextBox3.Tag
                Me.TextBox4.Text = TextBox4.Text.ToUpper
                Dim CodCliente As Long = Me.sentFuncion.Validar_Tabla("CODTRANSFERENCIA",
                                                                      "TRANFERENCIA",
                                                                      "NUMTRANSFERENCIA",
                                                                      TextBox4.Text,
                                                                      EmpCodigo & " AND CODCOMPROBANTE = " & CodComprobante & " ",
                                                                      True)

                ' In this query branch TextBox1 is overwritten even when the lookup returns 0.
                Me.TextBox1.Text = CodCliente
                If CodCliente = 0 Then
                    Mensaje("Comprobante no Existe!!!")

                Else
                    HabilitarBotones()
                    AsignarDataBindsBuscar(CLng(Me.TextBox1.Text))
                    CargarDatos = True
                    CargarDetalle()
                End If
            End If
        End If
    End Sub
    Private Sub MonedaPredeterminada()
        Try
            Dim ds As New DataSet

            ' Predeterminado returns the default currency, and its number and key are bound to
            ' TextBox6's Text and Tag. DecimalMoneda and MonedaCotizacion read TextBox6, so they
            ' must run after these bindings.
            ds = Me.sentFuncion.Predeterminado("CODMONEDA", "NUMMONEDA", "DESMONEDA", "MONEDA", EmpCodigo, "PRIORIDAD")
            TextBox6.DataBindings.Clear()
            TextBox6.DataBindings.Add(New Binding("Text", ds, "Table.NUMMONEDA"))
            TextBox6.DataBindings.Add(New Binding("Tag", ds, "Table.CODMONEDA"))

            codmoneda = TextBox6.Tag
            DecimalMoneda()
            MonedaCotizacion()
        Catch

        Finally
            ' Errors are swallowed above. The only outcome reported is an empty TextBox6 after the
            ' attempt.
            If TextBox6.Text = "" Then
                Mensaje("No existe una moneda predeterminada, por favor ingrese una")
            End If
        End Try
    End Sub
    Public Sub DecimalMoneda()
        ' The currency's DECIMALES value acts only as a switch. 0 gives no decimals; any other
        ' value uses CANDECIMALESIMPORTE.
        decimales = Me.sentFuncion.Descripcion_Tabla("DECIMALES", "MONEDA", "NUMMONEDA", TextBox6.Text, EmpCodigo, True)
        If decimales = 0 Then
            candecimales = 0
        Else
            candecimales = CANDECIMALESIMPORTE
        End If

    End Sub
    Private Sub MonedaCotizacion()
        Try
            Dim ds As New System.Data.DataSet
            ' The exchange rates are fetched for the currency in TextBox6.Tag and the date in
            ' TextBox5. Binding reads the current row into Text straight away, and TextoSQL then
            ' reprocesses that text.
            ds = Me.sentFuncion.Moneda_Cotizacion(EmpCodigo, CLng(TextBox6.Tag), TextBox5.Text)
            TxtMoneda1.DataBindings.Clear()
            TxtMoneda2.DataBindings.Clear()
            TxtMoneda1.DataBindings.Add(New Binding("Text", ds, "Table.Cotizacion1venta"))
            TxtMoneda2.DataBindings.Add(New Binding("Text", ds, "Table.Cotizacion2venta"))
            TxtMoneda1.TextoSQL(TxtMoneda1.Text)
            TxtMoneda2.TextoSQL(TxtMoneda2.Text)
        Catch
            ' Any failure clears both rates, so the Finally block reports a failed query with the
            ' same message as a date that has no rate.
            TxtMoneda1.DataBindings.Clear()
            TxtMoneda2.DataBindings.Clear()
            TxtMoneda1.Text = ""
            TxtMoneda2.Text = ""

        Finally
            If TxtMoneda1.Text.Length = 0 Or TxtMoneda2.Text.Length = 0 Then
                Mensaje("No existe una cotización cargada para la fecha " & TextBox5.Text & " , por favor ingrese una")
            End If
        End Try

    End Sub
    Private Sub dgDetalle_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles dgDetalle.KeyDown
        If e.KeyCode = Keys.Delete Then
            ' Delete on the grid asks for confirmation, and a Yes answer shows "Borrando".
            If MsgBox("Desea eliminar la linea del Detalle?", MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
                Mensaje("Borrando")
            End If
        End If
    End Sub
    Private Sub dgDetalle_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles dgDetalle.MouseUp
        Try
            Dim dg As DataGrid = CType(sender, DataGrid)
            Dim hit As DataGrid.HitTestInfo
            ' HitTest maps the click to a grid row. Column 0 of that row gives the line number,
            ' and CargarLinea runs only while editing is enabled. Any exception is swallowed; one
            ' raised before the assignment leaves Linea as it was.
            hit = dg.HitTest(e.X, e.Y)
            Linea = CInt(dgDetalle(hit.Row, 0))
            dgDetalle.Select(hit.Row)

            If cmdGrabar.Enabled = True Then
                CargarLinea()
            End If

        Catch
        Finally

        End Try
    End Sub
    Private Sub MakeTotales()
        Dim importe As Decimal = Decimal.Zero
        Dim cantidad As Decimal
        Dim totalcantidad As Decimal
        ' The loop runs from 1 to Count and indexes with i - 1, so an empty table gives 0 for both
        ' totals. For example, rows with cantidad 2 and Total 10.50, and cantidad 3 and Total
        ' 4.00, give a quantity of 5 and an amount of 14.50.
        For i As Integer = 1 To dettransferencia.Rows.Count
            importe += dettransferencia.Rows(i - 1).Item("Total")
            cantidad = CDec(dettransferencia.Rows(i - 1).Item("cantidad"))
            totalcantidad = Decimal.Add(totalcantidad, cantidad)
        Next
        ' The quantity goes through TextoSQL and the amount through TextoText, each on its own
        ' display control.
        TxtMoneda26.Text = CStr(totalcantidad)
        TxtMoneda26.TextoSQL(TxtMoneda26.Text)
        TxtMoneda12.TextoText(CStr(importe))
    End Sub
#Region "INICIALIZAR COMPONENTES"
#End Region

End Class
End Namespace

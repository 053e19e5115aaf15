' Records an incoming production entry on a form: a branch, a voucher type and number, a provider,
' a date and the detail lines held in dtProduccion. Grabar checks these fields in a fixed order
' and passes them to sentIngresoDerivadoProducto.Insertar. The returned code is shown in TextBox1,
' and Eliminar and Imprimir later use that code to delete or print the record. KeyPress and
' KeyDown handlers drive data entry from the keyboard: Enter moves forward, the arrow keys cycle
' through a ring of fields, and '*' opens a lookup that fills a field's Tag and Text from the
' shared Campo_*_tablas values.
Namespace Stock
Partial Public Class IngresoPreMezclaProductosTerminados
    Inherits System.Windows.Forms.Form

    Friend WithEvents cmdNuevo As System.Windows.Forms.Button
    Friend WithEvents cmdGrabar As System.Windows.Forms.Button
    ''' <summary>
    ''' Every Mensaje call in this form uses this popup to show validation, save, delete and print
    ''' notices.
    ''' </summary>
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
    Friend WithEvents TxtMoneda4 As TxtMoneda.TxtMoneda
    Friend WithEvents Fecha1 As Fecha.Fecha

    'ENTIDAD INSERTAR O MODIFICAR
    Dim sentIngresoDerivadoProducto As SentIngresoDerivadosProductosTerminados.IngresoDerivadosProductosTerminaodos2_0
    ''' <summary>
    ''' Detail lines of the entry. The constructor creates the table, Insertar and Eliminar both
    ''' receive it, and Grabar refuses to save while it has no rows.
    ''' </summary>
    Dim dtProduccion As DataTable
    ''' <summary>
    ''' Set to True after each save, cancel and delete, just before the form refreshes or clears its
    ''' state.
    ''' </summary>
    Dim CargarDatos As Boolean
    ''' <summary>
    ''' Decimal count passed to the report data source when the voucher is printed.
    ''' </summary>
    Dim canDecimalesRedondeo As Integer
    ''' <summary>
    ''' Branch sent to Insertar as the owning branch. TextBox8_Validated sets it to the chosen
    ''' branch's parent, or to the branch itself when no parent is stored.
    ''' </summary>
    Dim codSucursalPertenece As Long
    Dim dtCodigo, dtDescripcion, dtDatos As DataTable
    Dim Color1, Color2, usuario As String
    Dim decimales As Integer

    ''' <summary>
    ''' MakeTableProduccion runs after InitializeComponent so that dtProduccion exists before any
    ''' handler reads its Rows.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
        MakeTableProduccion()
    End Sub

    ''' <summary>
    ''' Checks run top to bottom. The first failure shows its message, focuses the offending field
    ''' and leaves the method, so at most one problem is reported per attempt.
    ''' </summary>
    Private Sub Grabar()
        'VALIDACIONES
        If TextBox8.Text = "" Then
            Mensaje("Ingrese una Sucursal", WinPopup1)
            TextBox8.Focus()
            Exit Sub
        ElseIf TextBox2.Tag = 0 Then
            Mensaje("Ingrese un Proveedor", WinPopup1)
            TextBox2.Focus()
            Exit Sub
        ElseIf TextBox3.Text = "" Then
            Mensaje("Ingrese un Tipo de Comprobante", WinPopup1)
            TextBox3.Focus()
            Exit Sub
        ElseIf TextBox4.Text = "" Then
            Mensaje("Ingrese un Número de Comprobante", WinPopup1)
            TextBox4.Focus()
            Exit Sub
        ElseIf Not IsDate(Fecha1.FechaCadena) Then
            Mensaje("Ingrese una fecha", WinPopup1)
            Fecha1.Focus()
            Exit Sub
        ElseIf Not ControlFechaCierre(Fecha1.FechaCadena) Then
            Mensaje("Verifique la Fecha ingresada, debe ser mayor a la Fecha de Cierre actual", WinPopup1)
            Fecha1.Text = ""
            Fecha1.Focus()
            Exit Sub
        ElseIf dtProduccion.Rows.Count = 0 Then
            Mensaje("El comprobante número " & TextBox4.Text & " no contiene lineas de Detalle ", WinPopup1)
            TextBox7.Focus()
            Exit Sub
        End If

        ' The insert runs only when the button caption is exactly "&Grabar". Under the "&Grabar
        ' Mod." caption, no call in this method writes the record.
        If Me.cmdGrabar.Text = "&Grabar" Then
            ' Insertar returns the new record code, which is written into TextBox1 so that
            ' printing and later deletion can find the record.
            TextBox1.Text = sentIngresoDerivadoProducto.Insertar(UsuCodigo, EmpCodigo, TextBox8.Tag, codSucursalPertenece, _
                                                   TextBox2.Tag, TextBox3.Tag, Fecha1.FechaCadena, TextBox6.Tag, TxtMoneda1.TxtMonedaBase, TxtMoneda2.TxtMonedaBase, dtProduccion, IpMaquina)

            ' Val turns a non-numeric or empty result into 0, so only a positive code counts as a
            ' successful save. On failure the method returns before buttons, caption or printing
            ' change.
            If Val(TextBox1.Text) > 0 Then
                Mensaje("Registro guardado correctamente", WinPopup1)
            Else
                Mensaje("El registro no se ha guardado", WinPopup1)
                Exit Sub
            End If
        End If

        ' After a save the buttons are reset and focus moves to Nuevo, ready for the next entry.
        HabilitarBotones()
        Me.cmdNuevo.Focus()
        CargarDatos = True
        ' A modify-mode caption is switched back to "&Grabar". Otherwise the saved record is
        ' reloaded by its new code from TextBox1.
        If Me.cmdGrabar.Text = "&Grabar Mod." Then
            Me.cmdGrabar.Text = "&Grabar"
        Else
            AsignarDataBindsBuscar(TextBox1.Text)
        End If

        ' Printing is offered after every save that gets past the checks above.
        Imprimir()

    End Sub

    ''' <summary>
    ''' Asks for confirmation first. Choosing No leaves the form and all entered data untouched.
    ''' </summary>
    Private Sub Cancelar()

        If MsgBox("¿Desea cancelar la operación?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, "Ingreso de Producción de Pre-Mezcla para Derivados") = MsgBoxResult.Yes Then
            Mensaje("Operación Cancelada", WinPopup1)
            Limpiar()
            HabilitarBotones()
            CargarDatos = True
            VerificarDatos()
            Me.cmdNuevo.Focus()
        End If

    End Sub

    Private Sub Eliminar()

        ' With no record code loaded (empty or 0), there is nothing to delete and the method
        ' returns silently.
        If Val(TextBox1.Text) = 0 Then Exit Sub
        ' Reads the stored voucher date as dd/mm/yyyy text (SQL style 103), or an empty string
        ' when the column is null. The closing-date check therefore uses the saved date, not the
        ' one currently shown on the form.
        Dim FechaMovimiento As Object = funcion.Descripcion_Tabla("ISNULL(CONVERT(VARCHAR(10),FECHACOMPROBANTE,103),'')", "PRODUCCIONPREMEZCLAINGRESOPRODUCTO", "CODINGRESOPROTER", Val(TextBox1.Text), EmpCodigo)

        ' Movements dated before the current closing date cannot be deleted.
        If Not ControlFechaCierre(FechaMovimiento) Then
            Mensaje("No es posible eliminar, La fecha del Movimiento es menor a la Fecha de Cierre actual", WinPopup1)
            Exit Sub
        End If

        If MsgBox("¿Desea eliminar este comprobante?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, "Ingreso de Producción de Pre-Mezcla para Derivados") = MsgBoxResult.Yes Then

            ' Eliminar receives the record code together with all header values and the detail
            ' table, and returns True on success. The form is cleared only when it succeeds.
            If sentIngresoDerivadoProducto.Eliminar(Val(TextBox1.Text), TextBox4.Text, UsuCodigo, EmpCodigo, TextBox8.Tag, TextBox2.Tag, TextBox3.Tag, Fecha1.FechaCadena, TextBox6.Tag, _
                                                    TxtMoneda1.TxtMonedaBase, TxtMoneda2.TxtMonedaBase, dtProduccion) Then
                Mensaje("Registro eliminado correctamente", WinPopup1)
                Limpiar()
                CargarDatos = True
                VerificarDatos()
            Else
                Mensaje("El registro no se ha eliminado", WinPopup1)
            End If

            Me.cmdNuevo.Focus()

        End If

    End Sub

    ''' <summary>
    ''' A printer name that is empty or "0" means none is configured. The user is told the voucher
    ''' was not printed, and no confirmation is asked.
    ''' </summary>
    Private Sub Imprimir()

        If nomImpresora = "" Or nomImpresora = "0" Then
            Mensaje("Comprobante no impreso", WinPopup1)
            Exit Sub
        End If

        If MsgBox("¿Desea imprimir este comprobante?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, EmpDescripcion) = MsgBoxResult.Yes Then

            Mensaje("Imprimiendo comprobante", WinPopup1)

            reporte = New Reportes.ImpIngresoProduccionPreMezcla
            ' Report data is loaded for the code in TextBox1 with the configured rounding
            ' decimals, so a record code must be present before printing.
            reporte.SetDataSource(informe.ImpIngresoPreMezcla_Derivado(Val(TextBox1.Text), canDecimalesRedondeo))
            reporte.PrintOptions.PrinterName = nomImpresora
            ' Prints one uncollated copy. Start and end pages of 0 ask Crystal Reports to print
            ' every page.
            reporte.PrintToPrinter(1, False, 0, 0)
        End If

    End Sub

    ''' <summary>
    ''' Keys not found in StringCadena are suppressed. Enter moves to the voucher type field, and
    ''' '*' opens the branch lookup.
    ''' </summary>
    Private Sub TextBox8_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox8.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)

        ' InStr returns 0 when the character is absent, and KeyAscii is then zeroed so the final
        ' check swallows the key.
        If InStr(StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else
            If KeyAscii = 13 Then TextBox3.Focus()
            ' Character 42 is '*'. The lookup reports its choice through the shared
            ' Campo_clave_tablas, Campo_numero_tablas and Campo_descripcion_tablas values.
            If KeyAscii = 42 Then
                Buscar_Tabla("SUCURSAL", "DESSUCURSAL", "CODSUCURSAL", "NUMSUCURSAL", "Buscar Sucursal", "", "", "", "", "", "", "", "", "", "", "", "", "", 0, "100")
                ' A key of 0 means the lookup was closed without a choice, and the field keeps its
                ' previous Tag and text.
                If Not Campo_clave_tablas = 0 Then
                    TextBox8.Tag = Campo_clave_tablas
                    TextBox8.Text = Campo_numero_tablas
                    Label30.Text = Campo_descripcion_tablas
                End If
                ' Marked handled so the '*' itself is never typed into the field.
                e.Handled = True
            End If
        End If

        If KeyAscii = 0 Then e.Handled = True

    End Sub

    ''' <summary>
    ''' Follows the same pattern as the branch field, for voucher types. Enter moves on to the
    ''' provider field.
    ''' </summary>
    Private Sub TextBox3_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox3.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)

        If InStr(StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else
            If KeyAscii = 13 Then TextBox2.Focus()
            If KeyAscii = 42 Then
                Buscar_Tabla("TIPOCOMPROBANTE", "DESCOMPROBANTE", "CODCOMPROBANTE", "NUMTIPOCOMPRO", "Buscar Comprabante", "", "", "", "", "", "", "", "", "", "", "", "", "", 0, "100")
                If Not Campo_clave_tablas = 0 Then
                    TextBox3.Tag = Campo_clave_tablas
                    TextBox3.Text = Campo_numero_tablas
                    Label20.Text = Campo_descripcion_tablas
                End If
                e.Handled = True
            End If
        End If

        If KeyAscii = 0 Then e.Handled = True

    End Sub

    ''' <summary>
    ''' The provider lookup lists name, ID number and RUC columns. After a choice, the label is
    ''' filled with surname and first name joined by a space.
    ''' </summary>
    Private Sub TextBox2_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox2.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)

        If InStr(StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else
            If KeyAscii = 13 Then Fecha1.Focus()
            If KeyAscii = 42 Then

                Buscar_Tabla("PROVEEDOR", "APELLIDO", "CODPROVEEDOR", "NUMPROVEEDOR", "Buscar Proveedor", "", "", "", "NOMBRE", "Nombre", "NUMCEDULA", "DNI", "RUC", "RUC", "", "", "", "", 0, "100")

                If Not Campo_clave_tablas = 0 Then
                    TextBox2.Tag = Campo_clave_tablas
                    TextBox2.Text = Campo_numero_tablas
                    Label19.Text = funcion.Descripcion_Tabla("RTRIM(APELLIDO)+' '+RTRIM(NOMBRE)", "PROVEEDOR", "CODPROVEEDOR", Campo_clave_tablas, EmpCodigo)
                End If
                e.Handled = True
            End If
        End If

        If KeyAscii = 0 Then e.Handled = True

    End Sub

    ''' <summary>
    ''' The date field accepts only digits, '/', '*', backspace (8), Enter (13) and space. Here '*'
    ''' shows the control's own help message instead of opening a lookup.
    ''' </summary>
    Private Sub Fecha1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Fecha1.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        Dim sCadena As String

        sCadena = "0123456789/*" & Chr(8) & Chr(13) & " "
        If InStr(sCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else
            If KeyAscii = 13 Then TextBox7.Focus()
            If KeyAscii = 42 Then Mensaje(Fecha1.Mensaje, WinPopup1)
        End If

        If KeyAscii = 0 Then e.Handled = True

    End Sub

    ''' <summary>
    ''' Picks the voucher type used to narrow the production-order search in TextBox11. Only the Tag
    ''' and number are filled, and no label is set.
    ''' </summary>
    Private Sub TextBox7_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox7.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)

        If InStr(StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else
            If KeyAscii = 13 Then TextBox11.Focus()
            If KeyAscii = 42 Then
                Buscar_Tabla("TIPOCOMPROBANTE", "DESCOMPROBANTE", "CODCOMPROBANTE", "NUMTIPOCOMPRO", "Buscar Comprabante", "", "", "", "", "", "", "", "", "", "", "", "", "", 0, "100")
                If Not Campo_clave_tablas = 0 Then
                    TextBox7.Tag = Campo_clave_tablas
                    TextBox7.Text = Campo_numero_tablas
                End If
                e.Handled = True
            End If
        End If

        If KeyAscii = 0 Then e.Handled = True

    End Sub

    ''' <summary>
    ''' The production-order number field accepts only digits, '*', Enter and backspace.
    ''' </summary>
    Private Sub TextBox11_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox11.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        Dim sCadena As String

        sCadena = "0123456789*" & Chr(13) & Chr(8)
        If InStr(sCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else
            ' Enter with an order number continues to the amount fields. With the field empty it
            ' skips to Grabar when that button is enabled, or to Nuevo otherwise.
            If KeyAscii = 13 Then
                If TextBox11.Text <> "" Then
                    TxtMoneda3.Focus()
                Else
                    If Me.cmdGrabar.Enabled = True Then
                        Me.cmdGrabar.Focus()
                    Else
                        Me.cmdNuevo.Focus()
                    End If
                End If

            End If

            If KeyAscii = 42 Then

                ' With no voucher type given, orders are searched by provider alone. The
                ' "Ingresado" column shows SI when any entry detail row already references that
                ' order.
                If TextBox7.Text = "" Then
                    Buscar_Tabla("ORDENPRODUCCIONPREMEZCLA OP INNER JOIN TIPOCOMPROBANTE T ON OP.CODCOMPROBANTE = T.CODCOMPROBANTE " & _
                                 "INNER JOIN ORDENPRODUCCIONPREMEZCLADETALLE OPD ON OPD.CODORDENPRODUCCION = OP.CODORDENPRODUCCION " & _
                                 "INNER JOIN PRODUCTOS P ON OPD.CODPRODUCTO = P.CODPRODUCTO", _
                                 "RTRIM(P.CODIGOBARRA) + ' - ' + RTRIM(P.DESPRODUCTO)", "OP.CODORDENPRODUCCION", _
                                 "RTRIM(T.NUMTIPOCOMPRO) +' - '+ CAST(OP.NUMEROOP AS VARCHAR(9))", "Buscar Orden de Producción de Pre-Mezcla para Derivados", "OP.CODPROVEEDOR = " & Val(TextBox2.Tag) & " AND OP.CODEMPRESA = ", "", "", _
                                 "CONVERT(VARCHAR(10), OP.FECHAOP, 103)", "Fecha", _
                                 "OPD.CANTIDAD", "Cantidad", "(CASE WHEN (SELECT COUNT(*) FROM PRODUCCIONPREMEZCLAINGRESOPRODUCTODET PIPD WHERE PIPD.CODORDENPRODUCCION = OP.CODORDENPRODUCCION) > 0 THEN 'SI' ELSE 'NO' END)", "Ingresado", "", "", "", "", 0, "100")

                    If Not Campo_clave_tablas = 0 Then
                        ' The voucher type is taken from the chosen order, so TextBox7 ends up
                        ' matching the order even though the user never filled it.
                        TextBox7.Tag = funcion.Validar_Tabla("CODCOMPROBANTE", "ORDENPRODUCCIONPREMEZCLA", "CODORDENPRODUCCION", Campo_clave_tablas, EmpCodigo)
                        TextBox7.Text = funcion.Descripcion_Tabla("NUMTIPOCOMPRO", "TIPOCOMPROBANTE", "CODCOMPROBANTE", Val(TextBox7.Tag), EmpCodigo)
                        TextBox11.Tag = Campo_clave_tablas
                        TextBox11.Text = funcion.Descripcion_Tabla("NUMEROOP", "ORDENPRODUCCIONPREMEZCLA", "CODORDENPRODUCCION", Campo_clave_tablas, EmpCodigo)
                    End If
                Else

                    ' With a voucher type given, the search is also limited to that type, so only
                    ' the order key and number need to be filled.
                    Buscar_Tabla("ORDENPRODUCCIONPREMEZCLA OP INNER JOIN TIPOCOMPROBANTE T ON OP.CODCOMPROBANTE = T.CODCOMPROBANTE " & _
                                 "INNER JOIN ORDENPRODUCCIONPREMEZCLADETALLE OPD ON OPD.CODORDENPRODUCCION = OP.CODORDENPRODUCCION " & _
                                 "INNER JOIN PRODUCTOS P ON OPD.CODPRODUCTO = P.CODPRODUCTO", _
                                 "RTRIM(P.CODIGOBARRA) + ' - ' + RTRIM(P.DESPRODUCTO)", "OP.CODORDENPRODUCCION", _
                                 "RTRIM(T.NUMTIPOCOMPRO) +' - '+ CAST(OP.NUMEROOP AS VARCHAR(9))", "Buscar Orden de Producción de Pre-Mezcla para Derivados", "OP.CODCOMPROBANTE = " & Val(TextBox7.Tag) & " AND OP.CODPROVEEDOR = " & Val(TextBox2.Tag) & " AND OP.CODEMPRESA = ", "", "", _
                                 "CONVERT(VARCHAR(10), OP.FECHAOP, 103)", "Fecha", _
                                 "OPD.CANTIDAD", "Cantidad", "(CASE WHEN (SELECT COUNT(*) FROM PRODUCCIONPREMEZCLAINGRESOPRODUCTODET PIPD WHERE PIPD.CODORDENPRODUCCION = OP.CODORDENPRODUCCION) > 0 THEN 'SI' ELSE 'NO' END)", "Ingresado", "", "", "", "", 0, "100")

                    If Not Campo_clave_tablas = 0 Then
                        TextBox11.Tag = Campo_clave_tablas
                        TextBox11.Text = funcion.Descripcion_Tabla("NUMEROOP", "ORDENPRODUCCIONPREMEZCLA", "CODORDENPRODUCCION", Campo_clave_tablas, EmpCodigo)
                    End If
                End If


                e.Handled = True

            End If
        End If

        If KeyAscii = 0 Then e.Handled = True

    End Sub

    ''' <summary>
    ''' Enter moves from the first amount to the second.
    ''' </summary>
    Private Sub TxtMoneda3_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda3.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)

        If KeyAscii = 13 Then TxtMoneda4.Focus()

        If KeyAscii = 0 Then e.Handled = True


    End Sub

    Private Sub TxtMoneda4_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda4.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)

        If KeyAscii = 13 Then
            ' Enter on the last amount adds a detail line through AgregarProduccion.
            AgregarProduccion()
        End If

        If KeyAscii = 0 Then e.Handled = True


    End Sub

    ''' <summary>
    ''' Up and Down walk a ring: branch, voucher type, provider, date, order voucher type, order
    ''' number, first amount, second amount, then back to branch. Up on the branch field wraps to
    ''' the last amount.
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

    Private Sub TxtMoneda4_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtMoneda4.KeyDown

        Select Case e.KeyCode
            Case Keys.Up
                TxtMoneda3.Focus()
            Case Keys.Down
                TextBox8.Focus()
        End Select


    End Sub


    ''' <summary>
    ''' On leaving the provider field, the shared validator checks the typed number against
    ''' PROVEEDOR, updates the Tag and label, and returns a message for the popup.
    ''' </summary>
    Private Sub TextBox2_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox2.Validated
        Mensaje(funcion.validacion_codigo_tabla_dependiente(cmdGrabar, TextBox2, Label19, "CODPROVEEDOR", "PROVEEDOR", "RTRIM(APELLIDO)+' '+RTRIM(NOMBRE)", "NUMPROVEEDOR", EmpCodigo), WinPopup1)
    End Sub

    ''' <summary>
    ''' Checks the branch the same way against SUCURSAL before working out the owning branch.
    ''' </summary>
    Private Sub TextBox8_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox8.Validated
        Mensaje(funcion.validacion_codigo_tabla_dependiente(cmdGrabar, TextBox8, Label30, "CODSUCURSAL", "SUCURSAL", "DESSUCURSAL", "NUMSUCURSAL", EmpCodigo), WinPopup1)

        If TextBox8.Text <> "" Then
            ' ISNULL turns a missing parent into 0. For example, a branch with no parent yields 0
            ' and the fallback below uses its own key.
            codSucursalPertenece = funcion.Validar_Tabla("ISNULL(CODSUCURSALPERTENECE, 0)", "SUCURSAL", "CODSUCURSAL", Val(TextBox8.Tag), EmpCodigo)
            ' A branch with no parent owns its own entries, so its key is used.
            If codSucursalPertenece = 0 Then codSucursalPertenece = TextBox8.Tag
        End If

    End Sub
End Class
End Namespace

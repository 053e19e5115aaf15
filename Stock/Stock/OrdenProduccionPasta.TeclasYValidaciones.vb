' Runs the keyboard navigation and field checks of a production order form. Every code field in
' the header takes a code typed directly or picked with '*': Buscar_Tabla fills the shared
' Campo_clave_tablas, Campo_numero_tablas and Campo_descripcion_tablas, and each handler copies
' these into the box's Tag (key), Text (number) and a label (description). Enter moves focus along
' branch, voucher, supplier, date and formula, so the branch is validated before the voucher. The
' branch's Validated handler sets codSucursalPertenece, which the voucher's Validated handler then
' uses to find the printer and the next number. PrintDocument is imported only to check that
' printer.
Imports System.Drawing.Printing

Namespace Stock
Partial Public Class OrdenProduccionPasta
    Inherits System.Windows.Forms.Form

    Private Sub TextBox2_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox2.KeyPress
        ' The same filter pattern repeats in the handlers below. InStr returns 0 when the
        ' character is not in StringCadena, so the key becomes 0 and is swallowed at the end.
        ' Enter (13) and '*' (42) count only if StringCadena contains them.
        Dim KeyAscii As Short = Asc(e.KeyChar)
        If InStr(StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else
            If KeyAscii = 13 Then
                TextBox3.Focus()
            End If
            If KeyAscii = 42 Then
                ' The lookup returns 0 in Campo_clave_tablas when nothing is picked, so the fields
                ' are left as they were.
                Call Buscar_Tabla("SUCURSAL", "DESSUCURSAL", "CODSUCURSAL", "NUMSUCURSAL", "Buscar Sucursal", "", "", "", "", "", "", "", "", "", "", "", "", "", 0, "100")
                If Campo_clave_tablas <> 0 Then
                    TextBox2.Tag = Campo_clave_tablas
                    TextBox2.Text = Campo_numero_tablas
                    Label2.Text = Campo_descripcion_tablas
                End If
                ' Marking the '*' key handled stops the asterisk itself from being typed into the
                ' box.
                e.Handled = True
            End If
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TextBox3_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox3.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        If InStr(StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else
            If KeyAscii = 13 Then
                TextBox5.Focus()
            End If
            If KeyAscii = 42 Then
                ' Same pattern for the voucher type. The chosen key in TextBox3.Tag is what
                ' TextBox3_Validated later uses to find the number range.
                Call Buscar_Tabla("TIPOCOMPROBANTE", "DESCOMPROBANTE", "CODCOMPROBANTE", "NUMTIPOCOMPRO", "Buscar Comprabante", "", "", "", "", "", "", "", "", "", "", "", "", "", 0, "100")
                If Campo_clave_tablas <> 0 Then
                    TextBox3.Tag = Campo_clave_tablas
                    TextBox3.Text = Campo_numero_tablas
                    Label4.Text = Campo_descripcion_tablas
                End If
                e.Handled = True
            End If
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TextBox5_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox5.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        If InStr(StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else
            If KeyAscii = 13 Then
                Fecha1.Focus()
            End If
            If KeyAscii = 42 Then
                ' The extra column pairs add name, ID number and RUC columns to the supplier
                ' picker. The label is then read again by key so that it shows surname and name
                ' together, not only the surname column returned as the description.
                Call Buscar_Tabla("PROVEEDOR", "APELLIDO", "CODPROVEEDOR", "NUMPROVEEDOR", "Buscar Proveedor", "", "", "", "NOMBRE", "Nombre", "NUMCEDULA", "DNI", "RUC", "RUC", "", "", "", "", 0, "100")
                If Campo_clave_tablas <> 0 Then
                    TextBox5.Tag = Campo_clave_tablas
                    TextBox5.Text = Campo_numero_tablas
                    Label7.Text = funcion.Descripcion_Tabla("RTRIM(APELLIDO)+' '+RTRIM(NOMBRE)", "PROVEEDOR", "CODPROVEEDOR", Campo_clave_tablas, EmpCodigo)
                End If
                e.Handled = True
            End If
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub Fecha1_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles Fecha1.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        ' Digits, slash, '*', backspace (8), Enter (13) and space (32) are the only keys the date
        ' box accepts.
        Dim FechaValida As String = "0123456789/*" & Chr(8) & Chr(13) & Chr(32)
        If InStr(FechaValida, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else
            If KeyAscii = 13 Then
                TextBox7.Focus()
            End If
            If KeyAscii = 42 Then
                ' Here '*' only shows the date control's own message and is typed into the box
                ' like the other allowed keys, since it is not marked handled.
                Mensaje(Fecha1.Mensaje, WinPopup1)
            End If
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TextBox7_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox7.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        If InStr(StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else
            If KeyAscii = 13 Then
                TextBox9.Focus()
            End If
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TextBox8_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox8.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        If InStr(StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else
            If KeyAscii = 13 Then
                TxtMoneda1.Focus()
            End If
            ' When the currency box is read-only, '*' opens no lookup and is not marked handled.
            If KeyAscii = 42 And Not TextBox8.ReadOnly = True Then
                Call Buscar_Tabla("MONEDA", "DESMONEDA", "CODMONEDA", "NUMMONEDA", "Buscar Moneda", "", "", "", "", "", "", "", "", "", "", "", "", "", 0, "100")
                If Campo_clave_tablas <> 0 Then
                    TextBox8.Tag = Campo_clave_tablas
                    TextBox8.Text = Campo_numero_tablas
                    Label11.Text = Campo_descripcion_tablas
                End If
                e.Handled = True
            End If
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TxtMoneda1_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda1.KeyPress
        ' No filter is applied here, so every character reaches the amount box and KeyAscii is 0
        ' only for a null character. Only Enter is acted on.
        Dim KeyAscii As Short = Asc(e.KeyChar)
        If KeyAscii = 13 Then
            TextBox9.Focus()
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TxtMoneda2_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda2.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        If KeyAscii = 13 Then
            TextBox9.Focus()
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TextBox9_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox9.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        If InStr(StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else
            If KeyAscii = 13 Then
                ' An empty formula field ends entry. Focus goes to save if it is enabled,
                ' otherwise to new.
                If TextBox9.Text = "" Then
                    If cmdGrabar.Enabled = True Then
                        cmdGrabar.Focus()
                    Else
                        cmdNuevo.Focus()
                    End If
                Else
                    TxtMoneda3.Focus()

                End If
            End If
            If KeyAscii = 42 Then
                ' The picker lists only products that have an active formula (PF.ESTADO = 1) in
                ' the current company. It shows the formula number and its date as extra columns.
                Call Buscar_Tabla("PRODUCTOS P INNER JOIN PRODUCCIONPASTAFORMULA PF ON PF.CODPRODUCTO = P.CODPRODUCTO", "P.DESPRODUCTO", "P.CODPRODUCTO", "P.CODIGOBARRA", "Buscar Fórmula", "PF.ESTADO = 1 AND P.CODEMPRESA =", "", "", "RTRIM(PF.NUMFORMULA)", "Fórmula Nº", "CONVERT(VARCHAR, PF.FECHAFORMULA, 103)", "Fecha", "", "", "", "", "", "", 0, "100")
                If Campo_clave_tablas <> 0 Then
                    TextBox9.Tag = Campo_clave_tablas
                    TextBox9.Text = Campo_numero_tablas
                    ' The description is read again from PRODUCTOS by the returned key rather than
                    ' taken from Campo_descripcion_tablas.
                    TextBox10.Text = funcion.Descripcion_Tabla("DESPRODUCTO", "PRODUCTOS", "CODPRODUCTO", Campo_clave_tablas, EmpCodigo)
                    ' TextBox15 receives Campo1_clave, which the lookup sets together with the
                    ' key.
                    TextBox15.Text = Campo1_clave

                End If
                e.Handled = True
            End If
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TxtMoneda3_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda3.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        If KeyAscii = 13 Then
            ' Focus is moved back to the formula box before AgregarProductos runs, so the next
            ' line can be typed as soon as the row is added.
            TextBox9.Focus()
            Call AgregarProductos()
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TextBox6_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox6.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        ' Every key other than Enter and '*' is swallowed, so this branch field can be filled only
        ' through the lookup.
        If KeyAscii = 13 Then
            TextBox9.Focus()
            e.Handled = True
        ElseIf KeyAscii = 42 Then
            ' The list is limited to branches holding a positive stock (PS.CANTIDAD > 0) of the
            ' product in TextBox14.Tag. It excludes the order's own branch (TextBox2.Tag) and any
            ' branch whose parent is that branch, so stock comes only from elsewhere.
            Call Buscar_Tabla("PRODUCTOSUCURSAL PS INNER JOIN SUCURSAL S ON S.CODSUCURSAL = PS.CODSUCURSAL", "S.DESSUCURSAL", "S.CODSUCURSAL", "S.NUMSUCURSAL", "Buscar Sucursal", "PS.CODPRODUCTO = " & TextBox14.Tag & " AND PS.CODSUCURSAL <> " & TextBox2.Tag & " AND ISNULL(S.CODSUCURSALPERTENECE, 0) <> " & TextBox2.Tag & " AND PS.CANTIDAD > 0 AND CODEMPRESA = ", "", "", "PS.CANTIDAD", "Cantidad", "", "", "", "", "", "", "", "", 0, "100")
            If Campo_clave_tablas <> 0 Then
                TextBox6.Tag = Campo_clave_tablas
                TextBox6.Text = Campo_numero_tablas
                Label15.Text = Campo_descripcion_tablas
            End If
            e.Handled = True
        Else
            e.Handled = True
        End If
    End Sub

    Private Sub TextBox2_Validated(sender As Object, e As System.EventArgs) Handles TextBox2.Validated
        ' The shared helper checks the typed number against SUCURSAL and fills or clears Label2.
        ' Its result, if any, is shown as a popup.
        Mensaje(funcion.validacion_codigo_tabla_dependiente(cmdGrabar, TextBox2, Label2, "CODSUCURSAL", "SUCURSAL", "DESSUCURSAL", "NUMSUCURSAL", EmpCodigo), WinPopup1)
        If TextBox2.Text <> "" Then
            ' A branch with no parent gives 0, so the branch stands for itself. For example,
            ' branch 5 with parent 0 gives 5, and branch 7 with parent 3 gives 3. The printer and
            ' numbering rows in DETPC are looked up by this value.
            codSucursalPertenece = funcion.Validar_Tabla("ISNULL(CODSUCURSALPERTENECE, 0)", "SUCURSAL", "CODSUCURSAL", Val(TextBox2.Tag), EmpCodigo)
            If codSucursalPertenece = 0 Then
                codSucursalPertenece = TextBox2.Tag
            End If
        End If
    End Sub

    Private Sub TextBox3_Validated(sender As Object, e As System.EventArgs) Handles TextBox3.Validated
        Mensaje(funcion.validacion_codigo_tabla_dependiente(cmdGrabar, TextBox3, Label4, "CODCOMPROBANTE", "TIPOCOMPROBANTE", "DESCOMPROBANTE", "NUMTIPOCOMPRO", EmpCodigo), WinPopup1)
        ' The number is assigned only for a new order: saving must be possible, the field must be
        ' editable, and the save button must not be in modify mode. This keeps an existing order's
        ' number from changing.
        If cmdGrabar.Enabled = True And TextBox3.ReadOnly = False And Not cmdGrabar.Text = "&Grabar Mod." Then
            If Not TextBox3.Tag = 0 Then
                nomImpresora = ""
                Dim errorConsulta As Boolean = False
                Try
                    'selecciona el comprobante agregado para Orden de Produccion, en la configuracion de comprobantes para Prod. 

                    Dim CodComprobanteOrdenProdEntrada = funcion.Validar_Tabla("CODCOMPROBANTEINGRESO", "CONFIGURARCOMPPRODUCCION", "CODCOMPROBANTEORDEN", CStr(TextBox3.Tag), EmpCodigo)
                    If (CodComprobanteOrdenProdEntrada = 0) Then
                        MsgBox("Favor cargar comprobante para ingreso en Configuracion de Producción", MsgBoxStyle.Exclamation, "Orden Producción")
                        ' Return inside Try still runs the Finally block, which then sees the
                        ' blank number and clears the voucher choice without its range message.
                        errorConsulta = True
                        TextBox4.Text = ""
                        Return
                    End If

                    ' The branch and voucher filters are put in front of the IP column name, so
                    ' the printer, last number and range come from the same DETPC row for parent
                    ' branch, voucher and this machine's IP.
                    nomImpresora = funcion.Descripcion_Tabla("IMPRESORA", "DETPC", "CODSUCURSAL = " & CStr(codSucursalPertenece) & " AND CODCOMPROBANTE = " & TextBox3.Tag & " AND IP", IpMaquina, EmpCodigo)

                    If funcion.Validar_Tabla_cod_string("ULTIMO", "DETPC", "CODSUCURSAL = " & CStr(codSucursalPertenece) & " AND CODCOMPROBANTE = " & TextBox3.Tag & " AND IP", IpMaquina, EmpCodigo) Then
                        TextBox4.Text = funcion.Descripcion_Tabla("ULTIMO", "DETPC", "CODSUCURSAL = " & CStr(codSucursalPertenece) & " AND CODCOMPROBANTE = " & TextBox3.Tag & " AND IP", IpMaquina, EmpCodigo)
                    Else
                        TextBox4.Text = ""
                    End If

                    If TextBox4.Text <> "" Then
                        ' The proposed number is last number + 1 and must not pass RANGO2. For
                        ' example, ULTIMO 150 with RANGO2 200 gives 151, while ULTIMO 200 gives
                        ' 201 > 200. That blanks the number, and Finally then rejects the voucher.
                        TextBox4.Text = Val(TextBox4.Text) + 1
                        If Val(TextBox4.Text) > funcion.Validar_Tabla("RANGO2", "DETPC", "CODSUCURSAL = " & CStr(codSucursalPertenece) & " AND CODCOMPROBANTE = " & TextBox3.Tag & " AND IP", IpMaquina, EmpCodigo) Then
                            TextBox4.Text = ""
                        End If
                    End If
                Catch
                    ' After this the number is blank, so Finally also clears the voucher (without
                    ' the range message) and puts focus back on the voucher field.
                    errorConsulta = True
                    Mensaje("A ocurrido un error con el nombre de impresora y el último número de comprobante", WinPopup1)
                    nomImpresora = ""
                    TextBox3.Tag = 0
                    TextBox3.Text = ""
                    Label4.Text = ""
                    TextBox4.Text = ""
                Finally
                    ' Finally runs on every path out of the Try. A blank number always resets the
                    ' voucher fields and returns focus there, and the range message is shown only
                    ' when no error or missing setup was already reported.
                    If TextBox4.Text = "" Then
                        If Not errorConsulta Then
                            Mensaje("Este comprobante no tiene un rango de número asignado", WinPopup1)
                        End If
                        nomImpresora = ""
                        TextBox3.Tag = 0
                        TextBox3.Text = ""
                        Label4.Text = ""
                        TextBox4.Text = ""
                        TextBox3.Focus()
                    Else
                        If nomImpresora = "" Or nomImpresora = "0" Then
                            Mensaje("Esta maquina no tiene definida una impresora válida", WinPopup1)
                        Else
                            ' The printer is only checked, never used here. An invalid name shows
                            ' a message and clears nomImpresora, but the voucher and number stay.
                            Dim pd As New PrintDocument()
                            pd.PrinterSettings.PrinterName = nomImpresora
                            If Not pd.PrinterSettings.IsValid Then
                                Mensaje("La impresora especificada no es válida", WinPopup1)
                                nomImpresora = ""
                            End If

                            pd.Dispose()
                        End If
                    End If
                End Try
            Else
                nomImpresora = ""
                TextBox4.Text = ""
            End If
        End If
    End Sub

    Private Sub TextBox5_Validated(sender As Object, e As System.EventArgs) Handles TextBox5.Validated
        Mensaje(funcion.validacion_codigo_tabla_dependiente(cmdGrabar, TextBox5, Label7, "CODPROVEEDOR", "PROVEEDOR", "RTRIM(APELLIDO)+' '+RTRIM(NOMBRE)", "NUMPROVEEDOR", EmpCodigo), WinPopup1)
    End Sub

    Private Sub Fecha1_Validated(sender As Object, e As System.EventArgs) Handles Fecha1.Validated
        Dim Comentario As String

        ' The date control's own message is shown first, even when saving is disabled.
        Mensaje(Fecha1.Mensaje, WinPopup1)
        ' The closing-date and year checks apply only while a record can be saved.
        If Not cmdGrabar.Enabled Then Exit Sub
        If Not ControlFechaCierre(Fecha1.FechaCadena) Then
            Mensaje("Verifique la Fecha ingresada, debe ser mayor a la Fecha de Cierre actual", WinPopup1)
            Fecha1.Text = ""
            Fecha1.Focus()
        Else
            'controla que el año ingresado no sea mayor al actual
            Comentario = CDate(funcion.Descripcion_Tabla("''), CONVERT(VARCHAR(10),GETDATE(),103) AS DESCRIPCION ---", "", "", "", EmpCodigo))
            Comentario = CDate(Comentario).Year
            ' A year later than the server's keeps focus on the date, but the entered value is not
            ' cleared.
            If CDate(Fecha1.Text).Year > Comentario Then
                MsgBox("El año ingresado es mayor al año del servidor...", vbInformation, "Validación de Fecha")
                Fecha1.Focus()
                Exit Sub
            End If
        End If
    End Sub


    Private Sub TextBox8_Validated(sender As Object, e As System.EventArgs) Handles TextBox8.Validated
        Mensaje(funcion.validacion_codigo_tabla_dependiente(cmdGrabar, TextBox8, Label11, "CODMONEDA", "MONEDA", "DESMONEDA", "NUMMONEDA", EmpCodigo), WinPopup1)
        If cmdGrabar.Enabled = True Then
            ' An empty currency gets the default currency. A given currency loads its exchange
            ' rate and then its decimal places, in that order.
            If TextBox8.Text.Trim() = "" Then
                Call MonedaPredeterminada()
            Else
                Call MonedaCotizacion()
                Call DecimalMoneda()
            End If
        End If
    End Sub

End Class
End Namespace

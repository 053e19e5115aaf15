' Keyboard and focus handling for a purchase entry form, kept in one part of a partial class.
' KeyPress handlers move focus along fixed chains on Enter (13). On '*' (42) they open a lookup
' through Buscar_Tabla or consultaproductos, and some fields drop any key outside an allowed set.
' Each lookup leaves its pick in the shared fields Campo_clave_tablas, Campo_numero_tablas and
' Campo_descripcion_tablas, which a handler reads right after the call and copies into the box's
' Tag (key), Text (visible number) and a label (description). Detail lines finish by passing a
' command string through txtFocus or textfocus2, and by MoverLinea when a detail field loses
' focus.
Imports Funcion.Funcion
Imports LaMarvin.Windows.Forms.ColorPicker
Namespace Stock
Partial Public Class CompraCOPIAFennobex
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Leaving a detail field calls MoverLinea with False; TextBox10 and TxtMoneda3 to TxtMoneda6
    ''' make the same call, so all six detail inputs react alike on losing focus.
    ''' </summary>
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

    Private Sub txtmoneda5_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtMoneda5.LostFocus
        MoverLinea(sender, False)
    End Sub

    Private Sub txtmoneda6_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtMoneda6.LostFocus
        MoverLinea(sender, False)
    End Sub

    ''' <summary>
    ''' Adds no line itself: it writes 'agregarNuevoDetalle()' into txtFocus and gives that box
    ''' focus. Volcar2 and TxtMoneda6 use the same hand-off with 'linea', so the text is what tells
    ''' the requests apart.
    ''' </summary>
    Private Sub Nuevo2_Click1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Nuevo2.Click
        txtFocus.Text = "agregarNuevoDetalle()"
        txtFocus.Focus()
    End Sub

    Private Sub Volcar2_Click1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Volcar2.Click
        txtFocus.Text = "linea"
        txtFocus.Focus()
    End Sub

    ''' <summary>
    ''' Unlike Nuevo2 and Volcar2, removal calls EliminarDetalle directly with no txtFocus hand-off.
    ''' </summary>
    Private Sub Borrar2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Borrar2.Click
        EliminarDetalle()
    End Sub

    ''' <summary>
    ''' Branch field; Enter moves on to the provider box TextBox2, the start of the header focus
    ''' chain.
    ''' </summary>
    Private Sub TextBox8_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox8.KeyPress
        ' A code of 0 is marked handled at the end of each handler, and the filtered fields set
        ' the code to 0 to drop a rejected key.
        Dim intKeyAscii As Short = Asc(e.KeyChar)
        If intKeyAscii = 13 Then TextBox2.Focus()
        ' '*' opens the lookup instead of being typed; e.Handled = True keeps the asterisk out of
        ' the box.
        If intKeyAscii = 42 Then
            ' The filter keeps only branches with no parent (CODSUCURSALPERTENECE IS NULL) and is
            ' passed ending in 'CODEMPRESA = '.
            Buscar_Tabla("SUCURSAL", "DESSUCURSAL", "CODSUCURSAL", "NUMSUCURSAL", "Buscar Sucursales", " CODSUCURSALPERTENECE IS NULL AND CODEMPRESA = ", "", "", "", "", "", "", "", "", "", "", "")
            ' A key of 0 counts as no selection, so the box keeps its earlier Tag, Text and label;
            ' otherwise Tag gets the key, Text the number and Label30 the name.
            If Campo_clave_tablas <> 0 Then
                TextBox8.Tag = Campo_clave_tablas
                TextBox8.Text = Campo_numero_tablas
                Label30.Text = Campo_descripcion_tablas
            End If
            e.Handled = True
        End If
        If intKeyAscii = 0 Then e.Handled = True
    End Sub

    Private Sub TextBox2_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox2.KeyPress
        Dim intKeyAscii As Short = Asc(e.KeyChar)
        If intKeyAscii = 13 Then TextBox24.Focus()
        If intKeyAscii = 42 Then
            ' Provider lookup by trimmed surname plus name, with extra column and caption pairs:
            ' NUMCEDULA as CI, RUC as RUC and NUMEROTOL as PDA.
            Buscar_Tabla("PROVEEDOR", "RTRIM(APELLIDO) + ' ' + RTRIM(NOMBRE)", "CODPROVEEDOR", "NUMPROVEEDOR", "Buscar Proveedor", "", "", "", "NUMCEDULA", "CI", "RUC", "RUC", "NUMEROTOL", "PDA", "", "", "")
            ' Values are trimmed here, unlike the branch lookup, so surrounding spaces never reach
            ' the Tag that the order-number lookup later reads through Val.
            If Campo_clave_tablas <> 0 Then
                TextBox2.Tag = Campo_clave_tablas.Trim()
                TextBox2.Text = Campo_numero_tablas.Trim()
                Label19.Text = Campo_descripcion_tablas.Trim()
            End If
            e.Handled = True
        End If
        If intKeyAscii = 0 Then e.Handled = True
    End Sub

    ''' <summary>
    ''' Digits, Backspace (8) and Enter (13) only. Example: '7' is found at position 8 of the code
    ''' string and passes, while 'a' gives InStr 0, becomes 0 and is dropped by the last line.
    ''' </summary>
    Private Sub TextBox24_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox24.KeyPress
        Dim intKeyAscii As Short = Asc(e.KeyChar)
        Dim strNumber_Codes As Object = "0123456789" & Chr(8) & Chr(13)
        If InStr(strNumber_Codes, Chr(intKeyAscii)) = 0 Then
            intKeyAscii = 0
        Else
            If intKeyAscii = 13 Then TextBox26.Focus()
        End If
        If intKeyAscii = 0 Then e.Handled = True
    End Sub

    Private Sub TextBox26_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox26.KeyPress
        Dim intKeyAscii As Short = Asc(e.KeyChar)
        ' Enter skips TextBox27 when no PDA code was typed and goes straight to the voucher type
        ' TextBox3.
        If intKeyAscii = 13 Then
            If TextBox26.Text = "" Then
                TextBox3.Focus()
            Else
                TextBox27.Focus()
            End If
        End If
        If intKeyAscii = 42 Then
            ' Same provider table as TextBox2, but NUMEROTOL is the number column, so Text
            ' receives that code and NUMPROVEEDOR becomes an extra column. No Tag is set, so the
            ' box holds only the code text.
            Buscar_Tabla("PROVEEDOR", "RTRIM(APELLIDO) + ' ' + RTRIM(NOMBRE)", "CODPROVEEDOR", "NUMEROTOL", "Buscar PDA", "", "", "", "NUMCEDULA", "CI", "RUC", "RUC", "NUMPROVEEDOR", "CODIGO PROVEEDOR", "", "", "")
            If Campo_clave_tablas <> 0 Then
                TextBox26.Text = Campo_numero_tablas.Trim()
                Label64.Text = Campo_descripcion_tablas.Trim()
            End If
            e.Handled = True
        End If
        If intKeyAscii = 0 Then e.Handled = True
    End Sub

    Private Sub TextBox3_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox3.KeyPress
        Dim intKeyAscii As Short = Asc(e.KeyChar)
        If intKeyAscii = 13 Then TextBox4.Focus()
        If intKeyAscii = 42 Then
            ' Voucher type lookup; Enter on this box goes to the number field TextBox4.
            Buscar_Tabla("TIPOCOMPROBANTE", "DESCOMPROBANTE", "CODCOMPROBANTE", "NUMTIPOCOMPRO", "Buscar Comprobantes", "", "", "", "", "", "", "", "", "", "", "", "")
            If Campo_clave_tablas <> 0 Then
                TextBox3.Tag = Campo_clave_tablas
                TextBox3.Text = Campo_numero_tablas
                Label20.Text = Campo_descripcion_tablas
            End If
            e.Handled = True
        End If
        If intKeyAscii = 0 Then e.Handled = True
    End Sub

    Private Sub TextBox4_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox4.KeyPress
        Dim intKeyAscii As Short = Asc(e.KeyChar)
        ' Same digits, Backspace and Enter filter as TextBox24; Enter passes to the date Fecha1.
        Dim strNumber_Codes As Object = "0123456789" & Chr(8) & Chr(13)
        If InStr(strNumber_Codes, Chr(intKeyAscii)) = 0 Then
            intKeyAscii = 0
        Else
            If intKeyAscii = 13 Then Fecha1.Focus()
        End If
        If intKeyAscii = 0 Then e.Handled = True
    End Sub

    Private Sub Fecha1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Fecha1.KeyPress
        Dim intKeyAscii As Short = Asc(e.KeyChar)
        If intKeyAscii = 13 Then TextBox7.Focus()
        ' In a date field '*' shows the control's own Mensaje text in WinPopup1 instead of a
        ' lookup.
        If intKeyAscii = 42 Then
            Mensaje(Fecha1.Mensaje, WinPopup1)
            e.Handled = True
        End If
        If intKeyAscii = 0 Then e.Handled = True
    End Sub

    Private Sub Fecha2_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Fecha2.KeyPress
        Dim intKeyAscii As Short = Asc(e.KeyChar)
        ' Enter on the second date moves to btAceptar, which ends the NumericUpDown1 → Fecha2
        ' chain.
        If intKeyAscii = 13 Then btAceptar.Focus()
        If intKeyAscii = 42 Then
            Mensaje(Fecha2.Mensaje, WinPopup1)
            e.Handled = True
        End If
        If intKeyAscii = 0 Then e.Handled = True
    End Sub


    Private Sub TextBox7_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox7.KeyPress
        Dim intKeyAscii As Short = Asc(e.KeyChar)
        If intKeyAscii = 13 Then TextBox6.Focus()
        If intKeyAscii = 42 Then
            ' The key and number columns are both NUMRESPONSABLE, so Tag and Text receive the same
            ' value.
            Buscar_Tabla("RESPONSABLE", "DESRESPONSABLE", "NUMRESPONSABLE", "NUMRESPONSABLE", "Buscar Responsables", "", "", "", "", "", "", "", "", "", "", "", "")
            ' Here the empty pick is tested against the text '0' instead of the number 0 used by
            ' the other lookups.
            If Campo_clave_tablas <> "0" Then
                TextBox7.Tag = Campo_clave_tablas
                TextBox7.Text = Campo_numero_tablas
                Label29.Text = Campo_descripcion_tablas
            End If
            e.Handled = True
        End If
        If intKeyAscii = 0 Then e.Handled = True
    End Sub


    ''' <summary>
    ''' Enter leaves the header amounts for the payment order box TextBox23.
    ''' </summary>
    Private Sub TxtMoneda23_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda23.KeyPress
        Dim intKeyAscii As Short = Asc(e.KeyChar)
        If intKeyAscii = 13 Then TextBox23.Focus()
        If intKeyAscii = 0 Then e.Handled = True
    End Sub

    Private Sub TextBox6_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox6.KeyPress
        Dim intKeyAscii As Short = Asc(e.KeyChar)
        If intKeyAscii = 42 Then
            ' The currency key stored in Tag also filters the payment orders offered in TextBox23,
            ' so the currency must be chosen before a payment order is picked.
            Buscar_Tabla("MONEDA", "DESMONEDA", "CODMONEDA", "NUMMONEDA", "Buscar Moneda", "", "", "", "", "", "", "", "", "", "", "", "")
            If Campo_clave_tablas <> 0 Then
                TextBox6.Tag = Campo_clave_tablas
                TextBox6.Text = Campo_numero_tablas
                Label21.Text = Campo_descripcion_tablas
            End If
            e.Handled = True
        End If
        ' Enter goes to TxtMoneda1 whether or not a lookup ran.
        If intKeyAscii = 13 Then TxtMoneda1.Focus()
        If intKeyAscii = 0 Then e.Handled = True
    End Sub

    ''' <summary>
    ''' Header amount chain: TxtMoneda1 → TxtMoneda2 → TxtMoneda23 → TextBox23.
    ''' </summary>
    Private Sub txtCotizacion1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda1.KeyPress
        Dim intKeyAscii As Short = Asc(e.KeyChar)
        If intKeyAscii = 13 Then TxtMoneda2.Focus()
        If intKeyAscii = 0 Then e.Handled = True
    End Sub

    Private Sub TxtCotizacion2_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda2.KeyPress
        Dim intKeyAscii As Short = Asc(e.KeyChar)
        If intKeyAscii = 13 Then TxtMoneda23.Focus()
        If intKeyAscii = 0 Then e.Handled = True
    End Sub

    Private Sub TextBox9_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox9.KeyPress
        Dim intKeyAscii As Short = Asc(e.KeyChar)
        ' The product search reports through the same shared fields as Buscar_Tabla; here the
        ' description goes into TextBox10 instead of a label.
        If intKeyAscii = 42 Then
            consultaproductos()
            If Campo_clave_tablas <> 0 Then
                TextBox9.Tag = Campo_clave_tablas
                TextBox9.Text = Campo_numero_tablas
                TextBox10.Text = Campo_descripcion_tablas
            End If
            e.Handled = True
        End If
        ' While cmdGrabar is enabled, an empty product code sends focus to the expense type
        ' TextBox11 and a filled one to TextBox35; while it is disabled, focus goes to cmdNuevo.
        If intKeyAscii = 13 Then
            If cmdGrabar.Enabled = True Then
                If TextBox9.Text = "" Then
                    TextBox11.Focus()
                Else
                    TextBox35.Focus()
                End If
            Else
                cmdNuevo.Focus()
            End If
        End If
        If intKeyAscii = 0 Then e.Handled = True
    End Sub

    Private Sub TextBox10_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox10.KeyPress
        Dim intKeyAscii As Short = Asc(e.KeyChar)
        ' After the description, Enter starts the line amounts TxtMoneda3 to TxtMoneda6.
        If intKeyAscii = 13 Then TxtMoneda3.Focus()
        If intKeyAscii = 0 Then e.Handled = True
    End Sub

    Private Sub TextBox11_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox11.KeyPress
        Dim intKeyAscii As Short = Asc(e.KeyChar)
        If intKeyAscii = 42 Then
            ' Expense type lookup; Enter then moves to the cost centre TextBox12.
            Buscar_Tabla("TIPOGASTODET", "DESTIPOGASTODET", "CODTIPOGASTODET", "NUMTIPOGASTODET", "Buscar Tipos de Gastos", "", "", "", "", "", "", "", "", "", "", "", "")
            If Campo_clave_tablas <> 0 Then
                TextBox11.Tag = Campo_clave_tablas
                TextBox11.Text = Campo_numero_tablas
                Label35.Text = Campo_descripcion_tablas
            End If
            e.Handled = True
        End If
        If intKeyAscii = 13 Then TextBox12.Focus()
        If intKeyAscii = 0 Then e.Handled = True
    End Sub

    Private Sub TextBox12_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox12.KeyPress
        ' Reads Asc(e.KeyChar) at each test instead of keeping a local; Enter goes to cmdGrabar.
        If Asc(e.KeyChar) = 13 Then Me.cmdGrabar.Focus()
        If Asc(e.KeyChar) = 42 Then
            ' Cost centre lookup, copied into Tag, Text and Label32 as in the other lookups.
            Buscar_Tabla("CENTROCOSTO", "DESCENTRO", "CODCENTRO", "NUMCENTRO", "Buscar Centro de Costo", "", "", "", "", "", "", "", "", "", "", "", "")
            If Campo_clave_tablas <> 0 Then
                TextBox12.Tag = Campo_clave_tablas
                TextBox12.Text = Campo_numero_tablas
                Label32.Text = Campo_descripcion_tablas
            End If
            e.Handled = True
        End If
        If Asc(e.KeyChar) = 0 Then e.Handled = True
    End Sub

    Private Sub TextBox14_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox14.KeyPress
        Dim intKeyAscii As Short = Asc(e.KeyChar)
        ' Keys outside StringCadena are dropped. Enter and '*' act only when StringCadena contains
        ' them, because both tests sit inside the Else branch.
        If InStr(StringCadena, Chr(intKeyAscii)) = 0 Then
            intKeyAscii = 0
        Else
            If intKeyAscii = 13 Then
                ' Enter on an empty voucher type goes to cmdAceptarOrden, skipping the order
                ' number.
                If TextBox14.Text = "" Then cmdAceptarOrden.Focus() Else TextBox15.Focus()
            End If
            If intKeyAscii = 42 Then
                Buscar_Tabla("TIPOCOMPROBANTE", "DESCOMPROBANTE", "CODCOMPROBANTE", "NUMTIPOCOMPRO", "Buscar Comprobante", "", "", "", "", "", "", "", "", "", "", "", "")
                ' Unlike the header lookups, an empty pick clears the box and resets Tag to 0, so
                ' no earlier voucher type stays behind.
                If Campo_clave_tablas = 0 Then
                    TextBox14.Tag = 0
                    TextBox14.Text = ""
                Else
                    TextBox14.Tag = Campo_clave_tablas
                    TextBox14.Text = Campo_numero_tablas
                End If
                e.Handled = True
            End If
        End If
        If intKeyAscii = 0 Then e.Handled = True
    End Sub

    Private Sub TextBox15_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox15.KeyPress
        Dim intKeyAscii As Short = Asc(e.KeyChar)
        ' The order number needs a voucher type: while TextBox14 is empty, each key shows a
        ' message and returns focus to TextBox14 before any filtering runs.
        If TextBox14.Text = "" Then
            Mensaje("Ingrese un Tipo de Comprobante", WinPopup1)
            TextBox14.Focus()
        Else
            If InStr(StringCadena, Chr(intKeyAscii)) = 0 Then
                intKeyAscii = 0
            Else
                If intKeyAscii = 13 Then pbActualizarOrdenCompra.Focus()
                If intKeyAscii = 42 Then
                    ' Orders are limited to the provider in TextBox2.Tag and the voucher type in
                    ' TextBox14.Tag, both read through Val. Example: Tags 15 and 3 give
                    ' 'CODPROVEEDOR = 15 AND CODCOMPROBANTE = 3 AND CODEMPRESA = '. The order
                    ' date, formatted dd/mm/yyyy by CONVERT style 103, serves as the description.
                    Buscar_Tabla("ORDENCOMPRA", "CONVERT(VARCHAR(10), FECHAORDEN, 103)", "CODORDENCOMPRA", "NUMORDENCOMPRA", "Buscar Orden de Compra", "CODPROVEEDOR = " & Val(TextBox2.Tag) & " AND CODCOMPROBANTE = " & Val(TextBox14.Tag) & " AND CODEMPRESA = ", "", "", "", "", "", "", "", "", "", "", "")
                    If Campo_clave_tablas = 0 Then
                        TextBox15.Tag = 0
                        TextBox15.Text = ""
                    Else
                        TextBox15.Tag = Campo_clave_tablas
                        TextBox15.Text = Campo_numero_tablas
                    End If
                    e.Handled = True
                End If
            End If
            If intKeyAscii = 0 Then e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Expense entry: Enter on an empty box goes to cmdAceptarGasto, otherwise to the currency
    ''' TextBox17. An empty pick clears Tag and Text.
    ''' </summary>
    Private Sub TextBox16_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox16.KeyPress
        Dim intKeyAscii As Short = Asc(e.KeyChar)

        If InStr(StringCadena, Chr(intKeyAscii)) = 0 Then
            intKeyAscii = 0
        Else
            If intKeyAscii = 13 Then
                If TextBox16.Text = "" Then cmdAceptarGasto.Focus() Else TextBox17.Focus()
            End If
            If intKeyAscii = 42 Then
                Buscar_Tabla("GASTOCOMPRA", "DESGASTO", "CODGASTO", "NUMGASTO", "Buscar Gastos", "", "", "", "", "", "", "", "", "", "", "", "")
                If Campo_clave_tablas = 0 Then
                    TextBox16.Tag = 0
                    TextBox16.Text = ""
                Else
                    TextBox16.Tag = Campo_clave_tablas
                    TextBox16.Text = Campo_numero_tablas
                    Label41.Text = Campo_descripcion_tablas
                End If
                e.Handled = True
            End If
        End If
        If intKeyAscii = 0 Then e.Handled = True

    End Sub

    Private Sub TextBox17_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox17.KeyPress
        Dim intKeyAscii As Short = Asc(e.KeyChar)

        ' Expense currency; Enter continues TxtMoneda18 → TxtMoneda19 → TxtMoneda21 →
        ' pbActualizarGasto, each behind the same StringCadena filter.
        If InStr(StringCadena, Chr(intKeyAscii)) = 0 Then
            intKeyAscii = 0
        Else
            If intKeyAscii = 13 Then TxtMoneda18.Focus()
            If intKeyAscii = 42 Then
                Buscar_Tabla("MONEDA", "DESMONEDA", "CODMONEDA", "NUMMONEDA", "Buscar Moneda", "", "", "", "", "", "", "", "", "", "", "", "")
                If Campo_clave_tablas = 0 Then
                    TextBox17.Tag = 0
                    TextBox17.Text = ""
                Else
                    TextBox17.Tag = Campo_clave_tablas
                    TextBox17.Text = Campo_numero_tablas
                    Label45.Text = Campo_descripcion_tablas
                End If
                e.Handled = True
            End If
        End If
        If intKeyAscii = 0 Then e.Handled = True

    End Sub

    Private Sub TextBox18_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox18.KeyPress
        Dim intKeyAscii As Short = Asc(e.KeyChar)
        ' Customer type entry: Enter on an empty box goes to cmdAceptarPorcentaje, otherwise to
        ' the percentage TxtMoneda22.
        If InStr(StringCadena, Chr(intKeyAscii)) = 0 Then
            intKeyAscii = 0
        Else
            If intKeyAscii = 13 Then
                If TextBox18.Text = "" Then
                    cmdAceptarPorcentaje.Focus()
                Else
                    TxtMoneda22.Focus()
                End If
            End If
            If intKeyAscii = 42 Then
                Buscar_Tabla("TIPOCLIENTE", "DESTIPOCLIENTE", "CODTIPOCLIENTE", "NUMTIPOCLIENTE", "Buscar Tipo Cliente", "", "", "", "", "", "", "", "", "", "", "", "")
                If Campo_clave_tablas = 0 Then
                    TextBox18.Tag = 0
                    TextBox18.Text = ""
                    Label48.Text = ""
                Else
                    TextBox18.Tag = Campo_clave_tablas
                    ' Text and label are fetched again by key through Descripcion_Tabla for
                    ' company EmpCodigo instead of copying the shared number and description. An
                    ' empty pick clears all three.
                    TextBox18.Text = funcion.Descripcion_Tabla("NUMTIPOCLIENTE", "TIPOCLIENTE", "CODTIPOCLIENTE", Campo_clave_tablas, EmpCodigo)
                    Label48.Text = funcion.Descripcion_Tabla("DESTIPOCLIENTE", "TIPOCLIENTE", "CODTIPOCLIENTE", Campo_clave_tablas, EmpCodigo)
                End If
                e.Handled = True
            End If
        End If
        If intKeyAscii = 0 Then e.Handled = True

    End Sub

    Private Sub TextBox23_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox23.KeyPress
        Dim intKeyAscii As Short = Asc(e.KeyChar)
        ' There is no Else here: a rejected key becomes 0 and is dropped, while accepted keys fall
        ' through to the Enter and '*' tests.
        If InStr(StringCadena, Chr(intKeyAscii)) = 0 Then
            intKeyAscii = 0
        End If
        If intKeyAscii = 13 Then TextBox9.Focus()
        If intKeyAscii = 42 Then
            ' Only payment orders with SALDO above zero are offered. They must also be in the
            ' header currency TextBox6.Tag, have no purchase yet (CODCOMPRA IS NULL) and have
            ' ESTADO = 1. The extra columns show date, concept and amount. Because NROORDEN is the
            ' key column, the box shows the order number itself.
            Buscar_Tabla("ORDENPAGO OP INNER JOIN PROVEEDOR P ON OP.CODPROVEEDOR = P.CODPROVEEDOR", "RTRIM(P.APELLIDO) + ' ' + RTRIM(P.NOMBRE)", "NROORDEN", "OP.NROORDEN", "Buscar Orden de Pago", "SALDO > 0 AND CODMONEDA = " & Val(TextBox6.Tag) & " AND CODCOMPRA IS NULL AND ESTADO = 1 AND OP.CODEMPRESA = ", "", "", "CONVERT(VARCHAR(10),FECORDEN,103)", "Fecha", "RTRIM(CONCEPTO)", "Concepto", "ISNULL(LTRIM(STR(IMPORTE,18,2)),0)", "Importe", "", "", "")
            If Campo_clave_tablas = "0" Then
                TextBox23.Text = ""
            Else
                TextBox23.Text = Campo_clave_tablas
                ' TxtMoneda29 takes Campo3_clave through its TextoSQL method, next to the order
                ' number.
                TxtMoneda29.TextoSQL(Campo3_clave)
            End If
            e.Handled = True
        End If
        If intKeyAscii = 0 Then e.Handled = True
    End Sub

    ''' <summary>
    ''' Enter hands 'linea' to textfocus2, a second hand-off box separate from txtFocus.
    ''' </summary>
    Private Sub TextBox25_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox25.KeyPress
        Dim intKeyAscii As Short = Asc(e.KeyChar)

        If intKeyAscii = 13 Then
            textfocus2.Text = "linea"
            textfocus2.Focus()
        End If
        If intKeyAscii = 0 Then e.Handled = True
    End Sub


    Private Sub txtmoneda3_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda3.KeyPress
        Dim intKeyAscii As Short = Asc(e.KeyChar)
        If intKeyAscii = 13 Then TxtMoneda4.Focus()
        If intKeyAscii = 0 Then e.Handled = True

    End Sub

    Private Sub txtmoneda4_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda4.KeyPress
        Dim intKeyAscii As Short = Asc(e.KeyChar)
        If intKeyAscii = 13 Then TxtMoneda5.Focus()
        If intKeyAscii = 0 Then e.Handled = True

    End Sub

    Private Sub txtmoneda5_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda5.KeyPress
        Dim intKeyAscii As Short = Asc(e.KeyChar)
        If intKeyAscii = 13 Then TxtMoneda6.Focus()
        If intKeyAscii = 0 Then e.Handled = True

    End Sub

    ''' <summary>
    ''' Last line amount: Enter writes 'linea' into txtFocus, the same request the Volcar2 button
    ''' sends.
    ''' </summary>
    Private Sub txtmoneda6_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda6.KeyPress
        Dim intKeyAscii As Short = Asc(e.KeyChar)
        If intKeyAscii = 13 Then
            txtFocus.Text = "linea"
            txtFocus.Focus()
        End If
        If intKeyAscii = 0 Then e.Handled = True

    End Sub

    ''' <summary>
    ''' TxtMoneda10 → TxtMoneda11 → cmdGrabar on Enter.
    ''' </summary>
    Private Sub txtmoneda10_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda10.KeyPress
        Dim intKeyAscii As Short = Asc(e.KeyChar)
        If intKeyAscii = 13 Then TxtMoneda11.Focus()
        If intKeyAscii = 0 Then e.Handled = True

    End Sub

    Private Sub TxtMoneda11_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda11.KeyPress
        Dim intKeyAscii As Short = Asc(e.KeyChar)
        If intKeyAscii = 13 Then cmdGrabar.Focus()
        If intKeyAscii = 0 Then e.Handled = True

    End Sub

    Private Sub txtmoneda13_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda13.KeyPress
        Dim intKeyAscii As Short = Asc(e.KeyChar)
        If intKeyAscii = 13 Then TextBox25.Focus()
        If intKeyAscii = 0 Then e.Handled = True

    End Sub

    ''' <summary>
    ''' TxtMoneda16 → TxtMoneda13 → TextBox25, which then hands off to textfocus2.
    ''' </summary>
    Private Sub txtmoneda16_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda16.KeyPress
        Dim intKeyAscii As Short = Asc(e.KeyChar)
        If intKeyAscii = 13 Then TxtMoneda13.Focus()
        If intKeyAscii = 0 Then e.Handled = True

    End Sub

    ''' <summary>
    ''' Same StringCadena filter as the expense fields; Enter moves to TxtMoneda19.
    ''' </summary>
    Private Sub TxtMoneda18_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda18.KeyPress
        Dim intKeyAscii As Short = Asc(e.KeyChar)
        If InStr(StringCadena, Chr(intKeyAscii)) = 0 Then
            intKeyAscii = 0
        Else
            If intKeyAscii = 13 Then
                TxtMoneda19.Focus()
            End If
        End If
        If intKeyAscii = 0 Then e.Handled = True
    End Sub

    Private Sub TxtMoneda19_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda19.KeyPress
        Dim intKeyAscii As Short = Asc(e.KeyChar)
        If InStr(StringCadena, Chr(intKeyAscii)) = 0 Then
            intKeyAscii = 0
        Else
            If intKeyAscii = 13 Then
                TxtMoneda21.Focus()
            End If
        End If
        If intKeyAscii = 0 Then e.Handled = True
    End Sub

    Private Sub TxtMoneda21_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda21.KeyPress
        Dim intKeyAscii As Short = Asc(e.KeyChar)
        If InStr(StringCadena, Chr(intKeyAscii)) = 0 Then
            intKeyAscii = 0
        Else
            If intKeyAscii = 13 Then
                pbActualizarGasto.Focus()
            End If
        End If
        If intKeyAscii = 0 Then e.Handled = True
    End Sub

    ''' <summary>
    ''' Percentage value: Enter moves to pbActualizarPorcentaje once the key passes StringCadena.
    ''' </summary>
    Private Sub TxtMoneda22_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda22.KeyPress
        Dim intKeyAscii As Short = Asc(e.KeyChar)
        If InStr(StringCadena, Chr(intKeyAscii)) = 0 Then
            intKeyAscii = 0
        Else
            If intKeyAscii = 13 Then
                pbActualizarPorcentaje.Focus()
            End If
        End If
        If intKeyAscii = 0 Then e.Handled = True
    End Sub


    Private Sub NumericUpDown1_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles NumericUpDown1.KeyPress
        Dim intKeyAscii As Short = Asc(e.KeyChar)
        ' Same digit filter with Enter and Backspace in the other order, which does not change the
        ' result; Enter goes to Fecha2.
        Dim strNumber_Codes As Object = "0123456789" & Chr(13) & Chr(8)
        If InStr(strNumber_Codes, Chr(intKeyAscii)) = 0 Then
            intKeyAscii = 0
        Else
            If intKeyAscii = 13 Then Fecha2.Focus()
        End If
        If intKeyAscii = 0 Then e.Handled = True
    End Sub


End Class

End Namespace

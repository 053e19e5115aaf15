' Drives keyboard entry on the purchase form. Each KeyPress handler moves focus along a fixed
' chain when Enter (13) is pressed. Pressing '*' (42) opens a lookup whose result comes back
' through the shared Campo_clave_tablas, Campo_numero_tablas and Campo_descripcion_tablas values,
' and the handler copies it into the field's Tag, Text and a label. A rejected key is turned into
' code 0 and then swallowed by setting e.Handled. Several lookups filter on Tags written by
' earlier fields, so the Enter chain fills supplier, comprobante type and currency before the
' fields that depend on them. Detail-line fields call MoverLinea when they lose focus, and some
' actions are requested by writing a command word into txtFocus or textfocus2 and then focusing
' it.
Imports System.Data.SqlClient
Imports BD.Datos
Imports System.Math
Imports Funcion.Funciones
Imports TxtMoneda
Imports Fecha
Imports Reportes
Imports Stock
Imports System.IO.FileStream
Imports WinPopup
Imports WinPopup.WinPopup

Namespace Stock
Partial Public Class CompraCOPIA
    Inherits System.Windows.Forms.Form

#Region "Moneda"

    ''' <summary>
    ''' Each detail-line field in this region passes itself to MoverLinea with False when it loses
    ''' focus, so leaving TextBox9, TextBox10 or any of TxtMoneda3 to TxtMoneda6 runs the same step.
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


#End Region

    Private Sub Nuevo2_Click1(ByVal sender As Object, ByVal e As System.EventArgs) Handles Nuevo2.Click
        ' The command text is set before Focus so it is already in txtFocus when that control
        ' receives focus. Nuevo2 sends agregarNuevoDetalle() and Volcar2 sends linea, the same
        ' word TxtMoneda6 sends on Enter.
        txtFocus.Text = "agregarNuevoDetalle()"
        txtFocus.Focus()
    End Sub

    Private Sub Volcar2_Click1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Volcar2.Click
        txtFocus.Text = "linea"
        txtFocus.Focus()
    End Sub

    Private Sub Borrar2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Borrar2.Click
        ' Deletes directly rather than passing a command word through txtFocus like the two
        ' buttons above.
        EliminarDetalle()
    End Sub

    Private Sub TextBox8_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox8.KeyPress
        Dim Tecla As Short = Asc(e.KeyChar)
        ' The header chain starts here: branch, then supplier, then TextBox24, TextBox26,
        ' comprobante type, TextBox4, Fecha1, responsible, currency and the TxtMoneda amounts.
        If Tecla = 13 Then TextBox2.Focus()

        '=======ABRO EL BUSCADOR =========
        If Tecla = 42 Then
            Buscar_Tabla("SUCURSAL", "DESSUCURSAL", "CODSUCURSAL", "NUMSUCURSAL", _
                         "Buscar Sucursales", "", "", "", "", "", "", "", "", "", "", "", "")

            ' The code treats a key of 0 as no choice, so the previous Tag, Text and Label30 stay
            ' as they were.
            If Campo_clave_tablas <> 0 Then
                TextBox8.Tag = Campo_clave_tablas
                TextBox8.Text = Campo_numero_tablas
                Label30.Text = Campo_descripcion_tablas
            End If
            ' Marking the '*' as handled keeps the asterisk itself out of the box.
            e.Handled = True
        End If
        '=======CIERRO EL BUSCADOR =========

        If Tecla = 0 Then e.Handled = True
    End Sub

    Private Sub TextBox2_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox2.KeyPress
        Dim Tecla As Short = Asc(e.KeyChar)
        If Tecla = 13 Then  'Presiona ENTER
            TextBox24.Focus()
        End If

        '=======ABRO EL BUSCADOR =========
        If Tecla = 42 Then
            ' Shows the supplier name built from APELLIDO and NOMBRE and also passes NUMCEDULA,
            ' RUC and NUMEROTOL, each followed by a caption.
            Buscar_Tabla("PROVEEDOR", "RTRIM(APELLIDO) + ' ' + RTRIM(NOMBRE)", "CODPROVEEDOR", "NUMPROVEEDOR", _
                         "Buscar Proveedor", "", "", "", "NUMCEDULA", "CI", "RUC", "RUC", "NUMEROTOL", "PDA", _
                         "", "", "")

            If Campo_clave_tablas <> 0 Then
                ' The Tag keeps the supplier key that the order search in TextBox15 later reads
                ' with Val, so this field must be filled before that search.
                TextBox2.Tag = Campo_clave_tablas.Trim
                TextBox2.Text = Campo_numero_tablas.Trim
                Label19.Text = Campo_descripcion_tablas.Trim
            End If
            e.Handled = True
        End If
        '=======CIERRO EL BUSCADOR =========

        If Tecla = 0 Then e.Handled = True
    End Sub

    Private Sub TextBox24_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox24.KeyPress
        Dim Tecla As Short = Asc(e.KeyChar)
        ' Only digits, Backspace and Enter pass. For example 'A' (65) is not found by InStr,
        ' becomes 0 and is swallowed, and '*' is swallowed the same way, so this field has no
        ' lookup.
        Dim Puntos As String = "0123456789" & vbBack & vbCr
        If InStr(Puntos, Chr(Tecla)) = 0 Then
            Tecla = 0
        Else
            If Tecla = 13 Then
                TextBox26.Focus()
            End If

        End If

        If Tecla = 0 Then e.Handled = True
    End Sub


    Private Sub TextBox26_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox26.KeyPress
        Dim Tecla As Short = Asc(e.KeyChar)
        If Tecla = 13 Then
            ' An empty TextBox26 skips TextBox27 and goes straight to the comprobante type in
            ' TextBox3.
            If Me.TextBox26.Text = "" Then
                TextBox3.Focus()
            Else
                TextBox27.Focus()
            End If

        End If

        If Tecla = 42 Then 'SI SE PRESIONA *
            ' Searches the same PROVEEDOR table as TextBox2 but with NUMEROTOL as the number
            ' column and NUMPROVEEDOR among the extra columns.
            Buscar_Tabla("PROVEEDOR", "RTRIM(APELLIDO) + ' ' + RTRIM(NOMBRE)", "CODPROVEEDOR", "NUMEROTOL", _
                         "Buscar PDA", "", "", "", "NUMCEDULA", "CI", "RUC", "RUC", "NUMPROVEEDOR", _
                         "CODIGO PROVEEDOR", "", "", "")

            ' Only Text and Label64 are filled here; TextBox26.Tag is left unchanged.
            If Campo_clave_tablas <> 0 Then
                TextBox26.Text = Campo_numero_tablas.Trim
                Label64.Text = Campo_descripcion_tablas.Trim
            End If
            e.Handled = True
        End If

        If Tecla = 0 Then e.Handled = True
    End Sub


    Private Sub TextBox3_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox3.KeyPress
        Dim Tecla As Short = Asc(e.KeyChar)
        If Tecla = 13 Then TextBox4.Focus()

        '=======ABRO EL BUSCADOR =========
        If Tecla = 42 Then
            Buscar_Tabla("TIPOCOMPROBANTE", "DESCOMPROBANTE", "CODCOMPROBANTE", "NUMTIPOCOMPRO", _
                         "Buscar Comprobantes", "", "", "", "", "", "", "", "", "", "", "", "")

            If Campo_clave_tablas <> 0 Then
                TextBox3.Tag = Campo_clave_tablas
                TextBox3.Text = Campo_numero_tablas
                Label20.Text = Campo_descripcion_tablas
            End If
            e.Handled = True
        End If
        '=======CIERRO EL BUSCADOR =========


        If Tecla = 0 Then e.Handled = True
    End Sub


    Private Sub TextBox4_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox4.KeyPress
        Dim Tecla As Short = Asc(e.KeyChar)
        ' Same digit-only filter as TextBox24; Enter then moves on to the date.
        Dim Puntos As String = "0123456789" & vbBack & vbCr
        If InStr(Puntos, Chr(Tecla)) = 0 Then
            Tecla = 0
        Else
            If Tecla = 13 Then
                Fecha1.Focus()
            End If
        End If

        If Tecla = 0 Then e.Handled = True
    End Sub

    Private Sub Fecha1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Fecha1.KeyPress
        Dim Tecla As Short = Asc(e.KeyChar)
        If Tecla = 13 Then TextBox7.Focus()

        ' Instead of a table lookup, '*' shows the date control's own Mensaje text through
        ' WinPopup1.
        If Tecla = 42 Then
            Principal.Mensaje(Me.Fecha1.Mensaje, WinPopup1)
            e.Handled = True
        End If

        If Tecla = 0 Then e.Handled = True
    End Sub

    Private Sub Fecha2_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Fecha2.KeyPress
        Dim Tecla As Short = Asc(e.KeyChar)
        ' Enter ends this chain at btAceptar; NumericUpDown1 leads into this field.
        If Tecla = 13 Then btAceptar.Focus()

        If Tecla = 42 Then
            Principal.Mensaje(Me.Fecha2.Mensaje, WinPopup1)
            e.Handled = True
        End If

        If Tecla = 0 Then e.Handled = True
    End Sub

    Private Sub TextBox7_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox7.KeyPress
        Dim Tecla As Short = Asc(e.KeyChar)
        If Tecla = 13 Then TextBox6.Focus()
        If Tecla = 42 Then
            ' NUMRESPONSABLE is passed as both the key column and the number column.
            Buscar_Tabla("RESPONSABLE", "DESRESPONSABLE", "NUMRESPONSABLE", "NUMRESPONSABLE", "Buscar Responsables", _
                         "", "", "", "", "", "", "", "", "", "", "", "")

            ' Here the key is compared with the string "0" rather than the number 0, but a zero
            ' key still leaves TextBox7 and Label29 untouched.
            If Campo_clave_tablas <> "0" Then
                TextBox7.Tag = Campo_clave_tablas
                TextBox7.Text = Campo_numero_tablas
                Label29.Text = Campo_descripcion_tablas
            End If
            e.Handled = True
        End If

        If Tecla = 0 Then e.Handled = True
    End Sub

    Private Sub TxtMoneda23_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda23.KeyPress
        Dim Tecla As Short = Asc(e.KeyChar)
        ' TxtMoneda1, TxtMoneda2 and TxtMoneda23 form the header amount chain, which ends at the
        ' payment-order field TextBox23.
        If Tecla = 13 Then TextBox23.Focus()

        If Tecla = 0 Then e.Handled = True
    End Sub

    Private Sub TextBox6_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox6.KeyPress
        Dim Tecla As Short = Asc(e.KeyChar)

        '=======ABRO EL BUSCADOR =========
        If Tecla = 42 Then
            Buscar_Tabla("MONEDA", "DESMONEDA", "CODMONEDA", "NUMMONEDA", _
                         "Buscar Moneda", "", "", "", "", "", "", "", "", "", "", "", "")

            ' TextBox6.Tag holds the currency key that the payment-order search in TextBox23
            ' filters on. Changing the currency here changes which orders that lookup offers.
            If Campo_clave_tablas <> 0 Then
                TextBox6.Tag = Campo_clave_tablas
                TextBox6.Text = Campo_numero_tablas
                Label21.Text = Campo_descripcion_tablas
            End If
            e.Handled = True
        End If
        '=======CIERRO EL BUSCADOR =========
        If Tecla = 13 Then 'AL PRESIONAR ENTER
            TxtMoneda1.Focus()
        End If

        If Tecla = 0 Then e.Handled = True
    End Sub

    Private Sub txtCotizacion1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda1.KeyPress
        Dim Tecla As Short = Asc(e.KeyChar)
        If Tecla = 13 Then 'AL PRESIONAR ENTER
            TxtMoneda2.Focus()
        End If

        If Tecla = 0 Then e.Handled = True
    End Sub

    Private Sub TxtCotizacion2_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda2.KeyPress
        Dim Tecla As Short = Asc(e.KeyChar)
        If Tecla = 13 Then 'AL PRESIONAR ENTER
            TxtMoneda23.Focus()
        End If

        If Tecla = 0 Then e.Handled = True
    End Sub

    Private Sub TextBox9_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox9.KeyPress

        Dim Tecla As Short = Asc(e.KeyChar)
        If Tecla = 42 Then 'SI SE PRESIONA *
            ' Products are searched through consultaproductos instead of Buscar_Tabla, but the
            ' result is read from the same shared fields.
            consultaproductos()

            If Not Campo_clave_tablas = 0 Then
                TextBox9.Tag = Campo_clave_tablas
                TextBox9.Text = Campo_numero_tablas
                ' The description goes into the editable TextBox10 rather than a label, so the
                ' user can still change it.
                TextBox10.Text = Campo_descripcion_tablas
            End If
            e.Handled = True
        End If

        If Tecla = 13 Then 'AL PRESIONAR ENTER
            TextBox35.Focus()
        End If

        If Tecla = 0 Then e.Handled = True
    End Sub


    Private Sub TextBox10_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox10.KeyPress

        Dim Tecla As Short = Asc(e.KeyChar)
        If Tecla = 13 Then 'AL PRESIONAR ENTER
            ' Enter starts the detail amount chain TxtMoneda3 to TxtMoneda6.
            TxtMoneda3.Focus()
        End If

        If Tecla = 0 Then e.Handled = True
    End Sub

    Private Sub TextBox11_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox11.KeyPress

        Dim Tecla As Short = Asc(e.KeyChar)
        If Tecla = 42 Then 'SI SE PRESIONA *
            ' The filter text limits expense types to rows with ESTADO = 1, followed by a
            ' CODEMPRESA comparison.
            Buscar_Tabla("TIPOGASTODET", "DESTIPOGASTODET", "CODTIPOGASTODET", "NUMTIPOGASTODET", _
                         "Buscar Tipos de Gastos", "ESTADO = 1 AND CODEMPRESA = ", "", "", "", "", "", "", "", "", _
                         "", "", "")

            If Campo_clave_tablas <> 0 Then
                TextBox11.Tag = Campo_clave_tablas
                TextBox11.Text = Campo_numero_tablas
                Label35.Text = Campo_descripcion_tablas
            End If
            e.Handled = True
        End If

        If Tecla = 13 Then 'AL PRESIONAR ENTER
            TextBox12.Focus()
        End If

        If Tecla = 0 Then e.Handled = True
    End Sub

    Private Sub TextBox12_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox12.KeyPress

        ' Reads Asc directly instead of a Tecla variable. Enter goes to cmdGrabar, which ends the
        ' expense type, cost centre chain.
        If Asc(e.KeyChar) = 13 Then cmdGrabar.Focus()

        If Asc(e.KeyChar) = 42 Then
            Buscar_Tabla("CENTROCOSTO", "DESCENTRO", "CODCENTRO", "NUMCENTRO", _
                         "Buscar Centro de Costo", "", "", "", "", "", "", "", "", "", "", "", "")

            If Campo_clave_tablas <> 0 Then
                TextBox12.Tag = Campo_clave_tablas
                TextBox12.Text = Campo_numero_tablas
                Label32.Text = Campo_descripcion_tablas
            End If
            e.Handled = True
        End If

        If Asc(e.KeyChar) = 0 Then e.Handled = True
    End Sub

#Region "Orden de Compra"
#Region "Primera Fila"
    Private Sub TextBox14_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox14.KeyPress

        Dim Tecla As Short = Asc(e.KeyChar)
        ' StringCadena is the set of allowed characters. Anything outside it becomes 0 and is
        ' swallowed, and the Enter and '*' branches run only for characters it contains.
        If InStr(StringCadena, Chr(Tecla)) = 0 Then
            Tecla = 0
        Else
            If Tecla = 13 Then  'AL PRESIONAR ENTER
                ' Enter on an empty comprobante type ends the row by going to cmdAceptarOrden;
                ' otherwise it continues to the order number.
                If TextBox14.Text = "" Then
                    cmdAceptarOrden.Focus()
                Else
                    TextBox15.Focus()
                End If
            End If

            If Tecla = 42 Then 'SI SE PRESIONA *
                Buscar_Tabla("TIPOCOMPROBANTE", "DESCOMPROBANTE", "CODCOMPROBANTE", "NUMTIPOCOMPRO", _
                             "Buscar Comprobante", "", "", "", "", "", "", "", "", "", "", "", "")

                ' Unlike the header lookups, a key of 0 clears the field: Tag becomes 0 and Text
                ' empty, so a type chosen earlier is not kept.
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

        If Tecla = 0 Then e.Handled = True
    End Sub

    Private Sub TextBox15_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox15.KeyPress

        Dim Tecla As Short = Asc(e.KeyChar)

        ' With no comprobante type, the handler only prompts and sends focus back to TextBox14.
        ' The character filter and order lookup run only once TextBox14 has text.
        If TextBox14.Text = "" Then
            Mensaje("Ingrese un Tipo de Comprobante", WinPopup1)
            TextBox14.Focus()
        Else
            If InStr(StringCadena, Chr(Tecla)) = 0 Then
                Tecla = 0
            Else
                If Tecla = 13 Then  'AL PRESIONAR ENTER
                    pbActualizarOrdenCompra.Focus()
                End If

                If Tecla = 42 Then 'SI SE PRESIONA *
                    ' The order search is narrowed to the supplier in TextBox2.Tag and the type in
                    ' TextBox14.Tag, both read with Val. For example, keys 15 and 3 give
                    ' CODPROVEEDOR = 15 AND CODCOMPROBANTE = 3, followed by the CODEMPRESA
                    ' comparison. FECHAORDEN is shown as dd/mm/yyyy through CONVERT style 103.
                    Buscar_Tabla("ORDENCOMPRA", "CONVERT(VARCHAR(10), FECHAORDEN, 103)", "CODORDENCOMPRA", _
                                 "NUMORDENCOMPRA", "Buscar Orden de Compra", _
                                 "CODPROVEEDOR = " & Val(TextBox2.Tag) & " AND CODCOMPROBANTE = " & Val(TextBox14.Tag) & " AND CODEMPRESA = ", _
                                 "", "", "", "", "", "", "", "", "", "", "")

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

            If Tecla = 0 Then e.Handled = True
        End If
    End Sub

#End Region
#Region "Segunda Fila"
    Private Sub TextBox16_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox16.KeyPress

        Dim Tecla As Short = Asc(e.KeyChar)

        If InStr(StringCadena, Chr(Tecla)) = 0 Then
            Tecla = 0
        Else
            If Tecla = 13 Then  'AL PRESIONAR ENTER
                ' Enter on an empty expense code goes to cmdAceptarGasto; otherwise the row
                ' continues to its currency field TextBox17.
                If TextBox16.Text = "" Then
                    cmdAceptarGasto.Focus()
                Else
                    TextBox17.Focus()
                End If
            End If

            If Tecla = 42 Then 'SI SE PRESIONA *
                Buscar_Tabla("GASTOCOMPRA", "DESGASTO", "CODGASTO", "NUMGASTO", "Buscar Gastos", _
                             "", "", "", "", "", "", "", "", "", "", "", "")

                ' A key of 0 clears the Tag and Text, but Label41 keeps its previous description.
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

        If Tecla = 0 Then e.Handled = True
    End Sub

    Private Sub TextBox17_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox17.KeyPress

        Dim Tecla As Short = Asc(e.KeyChar)
        If InStr(StringCadena, Chr(Tecla)) = 0 Then
            Tecla = 0
        Else
            If Tecla = 13 Then  'AL PRESIONAR ENTER
                ' The expense row continues through TxtMoneda18, TxtMoneda19 and TxtMoneda21 to
                ' pbActualizarGasto.
                TxtMoneda18.Focus()
            End If

            If Tecla = 42 Then 'SI SE PRESIONA *
                Buscar_Tabla("MONEDA", "DESMONEDA", "CODMONEDA", "NUMMONEDA", "Buscar Moneda", _
                             "", "", "", "", "", "", "", "", "", "", "", "")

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

        If Tecla = 0 Then e.Handled = True
    End Sub

    Private Sub TextBox18_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox18.KeyPress
        Dim Tecla As Short = Asc(e.KeyChar)

        If InStr(StringCadena, Chr(Tecla)) = 0 Then
            Tecla = 0
        Else
            If Tecla = 13 Then 'AL PRESIONAR ENTER
                ' Enter on an empty client type goes to cmdAceptarPorcentaje; otherwise it goes to
                ' the percentage amount TxtMoneda22.
                If TextBox18.Text = "" Then
                    cmdAceptarPorcentaje.Focus()
                Else
                    TxtMoneda22.Focus()
                End If
            End If

            If Tecla = 42 Then
                Buscar_Tabla("TIPOCLIENTE", "DESTIPOCLIENTE", "CODTIPOCLIENTE", "NUMTIPOCLIENTE", _
                             "Buscar Tipo Cliente", "", "", "", "", "", "", "", "", "", "", "", "")

                If Campo_clave_tablas = 0 Then
                    TextBox18.Tag = 0
                    TextBox18.Text = ""
                    ' This lookup also blanks its label on a zero key, unlike the gasto and order
                    ' rows.
                    Label48.Text = ""
                Else
                    TextBox18.Tag = Campo_clave_tablas
                    ' Number and description are re-read from TIPOCLIENTE through
                    ' funcion.Descripcion_Tabla by key and EmpCodigo, instead of being taken from
                    ' Campo_numero_tablas and Campo_descripcion_tablas.
                    TextBox18.Text = funcion.Descripcion_Tabla("NUMTIPOCLIENTE", "TIPOCLIENTE", "CODTIPOCLIENTE", _
                                                               Campo_clave_tablas, EmpCodigo)
                    Label48.Text = funcion.Descripcion_Tabla("DESTIPOCLIENTE", "TIPOCLIENTE", "CODTIPOCLIENTE", _
                                                             Campo_clave_tablas, EmpCodigo)
                End If
                e.Handled = True
            End If
        End If

        If Tecla = 0 Then e.Handled = True
    End Sub

    Private Sub TextBox23_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox23.KeyPress

        Dim Tecla As Short = Asc(e.KeyChar)
        ' There is no Else here, so a rejected character is zeroed first and then cannot match
        ' Enter or '*' below.
        If InStr(StringCadena, Chr(Tecla)) = 0 Then
            Tecla = 0
        End If
        If Tecla = 13 Then 'AL PRESIONAR ENTER
            TextBox9.Focus()
        End If

        If Tecla = 42 Then 'SI SE PRESIONA *

            ' Offers only payment orders with a positive SALDO, ESTADO = 1, no CODCOMPRA yet and
            ' the same currency as TextBox6.Tag, followed by an OP.CODEMPRESA comparison. The
            ' date, concept and amount are passed as extra columns with captions.
            Buscar_Tabla("ORDENPAGO OP INNER JOIN PROVEEDOR P ON OP.CODPROVEEDOR = P.CODPROVEEDOR", _
                         "RTRIM(P.APELLIDO) + ' ' + RTRIM(P.NOMBRE)", "NROORDEN", "OP.NROORDEN", _
                         "Buscar Orden de Pago", "SALDO > 0 AND CODMONEDA = " & Val(TextBox6.Tag) & " AND CODCOMPRA IS NULL AND ESTADO = 1 AND OP.CODEMPRESA = ", "", "", _
                         "CONVERT(VARCHAR(10),FECORDEN,103)", "Fecha", "RTRIM(CONCEPTO)", "Concepto", _
                         "ISNULL(LTRIM(STR(IMPORTE,18,2)),0)", "Importe", "", "", "")

            ' The order number itself goes into Text, not the Tag.
            If Campo_clave_tablas = "0" Then
                TextBox23.Text = ""
            Else
                TextBox23.Text = Campo_clave_tablas
                ' Campo3_clave from the lookup is handed to TxtMoneda29 through TextoSQL.
                TxtMoneda29.TextoSQL(Campo3_clave)
            End If

            e.Handled = True
        End If

        If Tecla = 0 Then e.Handled = True
    End Sub

    Private Sub TextBox25_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox25.KeyPress
        Dim Tecla As Short = Asc(e.KeyChar)

        If Tecla = 13 Then
            ' Enter sends the command word linea to textfocus2, just as TxtMoneda6 sends it to
            ' txtFocus for the detail line.
            textfocus2.Text = "linea"
            textfocus2.Focus()
        End If

        If Tecla = 0 Then e.Handled = True
    End Sub

#End Region


#End Region


#Region "salto linea"

    Private Sub txtmoneda3_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda3.KeyPress
        Dim Tecla As Short = Asc(e.KeyChar)

        ' Enter moves to TxtMoneda4. These amount fields filter nothing except code 0, which is
        ' swallowed.
        If Tecla = 13 Then
            TxtMoneda4.Focus()
        End If


        If Tecla = 0 Then e.Handled = True
    End Sub
    Private Sub txtmoneda4_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda4.KeyPress
        Dim Tecla As Short = Asc(e.KeyChar)

        If Tecla = 13 Then
            TxtMoneda5.Focus()
        End If

        If Tecla = 0 Then e.Handled = True
    End Sub


    Private Sub txtmoneda5_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda5.KeyPress
        Dim Tecla As Short = Asc(e.KeyChar)

        If Tecla = 13 Then
            TxtMoneda6.Focus()
        End If


        If Tecla = 0 Then e.Handled = True
    End Sub

    Private Sub txtmoneda6_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda6.KeyPress
        Dim Tecla As Short = Asc(e.KeyChar)

        If Tecla = 13 Then
            ' The last detail amount ends the line by writing linea to txtFocus, the same request
            ' the Volcar2 button makes.
            txtFocus.Text = "linea"
            txtFocus.Focus()
        End If

        If Tecla = 0 Then e.Handled = True
    End Sub

#End Region

    Private Sub txtmoneda10_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda10.KeyPress
        Dim Tecla As Short = Asc(e.KeyChar)

        ' TxtMoneda10 and TxtMoneda11 lead to cmdGrabar, the same end point as the cost centre
        ' field.
        If Tecla = 13 Then
            TxtMoneda11.Focus()
        End If


        If Tecla = 0 Then e.Handled = True
    End Sub

    Private Sub TxtMoneda11_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda11.KeyPress
        Dim Tecla As Short = Asc(e.KeyChar)

        If Tecla = 13 Then
            cmdGrabar.Focus()
        End If


        If Tecla = 0 Then e.Handled = True
    End Sub

#Region "Gastos"
    Private Sub txtmoneda13_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda13.KeyPress
        Dim Tecla As Short = Asc(e.KeyChar)

        ' TxtMoneda16 leads to TxtMoneda13, then to TextBox25, whose Enter sends linea to
        ' textfocus2.
        If Tecla = 13 Then
            TextBox25.Focus()
        End If

        If Tecla = 0 Then e.Handled = True
    End Sub

    Private Sub txtmoneda16_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda16.KeyPress
        Dim Tecla As Short = Asc(e.KeyChar)

        If Tecla = 13 Then
            TxtMoneda13.Focus()
        End If


        If Tecla = 0 Then e.Handled = True
    End Sub

    Private Sub TxtMoneda18_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda18.KeyPress
        Dim Tecla As Short = Asc(e.KeyChar)
        ' The expense row's amount fields use the same StringCadena filter as its text fields, so
        ' only the characters it contains can be typed.
        If InStr(StringCadena, Chr(Tecla)) = 0 Then
            Tecla = 0
        Else
            If Tecla = 13 Then  'AL PRESIONAR ENTER
                TxtMoneda19.Focus()
            End If
        End If
        If Tecla = 0 Then e.Handled = True
    End Sub

    Private Sub TxtMoneda19_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda19.KeyPress
        Dim Tecla As Short = Asc(e.KeyChar)
        If InStr(StringCadena, Chr(Tecla)) = 0 Then
            Tecla = 0
        Else
            If Tecla = 13 Then  'AL PRESIONAR ENTER
                TxtMoneda21.Focus()
            End If
        End If
        If Tecla = 0 Then e.Handled = True
    End Sub

    Private Sub TxtMoneda21_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda21.KeyPress
        Dim Tecla As Short = Asc(e.KeyChar)
        If InStr(StringCadena, Chr(Tecla)) = 0 Then
            Tecla = 0
        Else
            If Tecla = 13 Then  'AL PRESIONAR ENTER
                pbActualizarGasto.Focus()
            End If
        End If
        If Tecla = 0 Then e.Handled = True
    End Sub

    Private Sub TxtMoneda22_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda22.KeyPress
        Dim Tecla As Short = Asc(e.KeyChar)
        If InStr(StringCadena, Chr(Tecla)) = 0 Then
            Tecla = 0
        Else
            ' Enter hands over to pbActualizarPorcentaje, ending the client-type percentage row.
            If Tecla = 13 Then  'AL PRESIONAR ENTER
                pbActualizarPorcentaje.Focus()
            End If
        End If
        If Tecla = 0 Then e.Handled = True
    End Sub

    Private Sub NumericUpDown1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles NumericUpDown1.KeyPress
        Dim Tecla As Short = Asc(e.KeyChar)
        ' Digits, Enter and Backspace only. Enter moves on to Fecha2, whose own Enter goes to
        ' btAceptar.
        Dim Puntos As String = "0123456789" & vbCr & vbBack
        If InStr(Puntos, Chr(Tecla)) = 0 Then
            Tecla = 0
        Else
            If Tecla = 13 Then  'AL PRESIONAR ENTER
                Fecha2.Focus()
            End If
        End If
        If Tecla = 0 Then e.Handled = True
    End Sub
#End Region


    Private Sub TextBox2_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) _
                Handles TextBox2.KeyDown
        ' Arrow keys raise no KeyPress, so they are handled on KeyDown. Up returns to the branch
        ' field and Down goes to TextBox24, matching the Enter order.
        If e.KeyCode = Keys.Up Then
            TextBox8.Focus()
        ElseIf e.KeyCode = Keys.Down Then
            TextBox24.Focus()
        End If
    End Sub
End Class
End Namespace

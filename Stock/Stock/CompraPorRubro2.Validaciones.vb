' Checks the purchase form before it is saved and returns False at the first failed check, after
' focusing the offending control and showing a message through Mensaje. The checks run in a fixed
' order: supplier data, then timbrado validity, then document header, tax type and payment method.
' Next come the amounts of each visible payment panel. For new purchases only, a duplicate number
' lookup runs last. True is returned only when every check passes.
Namespace Stock
Partial Public Class CompraPorRubro2
    Inherits System.Windows.Forms.Form

    Private Function Validaciones() As Boolean
        If txtDesproveedor.Text = "" Then
            txtDesproveedor.Focus()
            Call Mensaje("Ingrese proveedor")
            Return False
        ElseIf txtRucProveedor.Text = "" Then
            txtRucProveedor.Focus()
            Call Mensaje("Ingrese el RUC del proveedor")
            Return False
        ElseIf txtTimbradoProveedor.Text = "" Then
            txtTimbradoProveedor.Focus()
            Call Mensaje("Ingrese el TIMBRADO del proveedor")
            Return False
        End If

        ' The validity date is required only when both lookups return 0 for the supplier code held
        ' in txtNumProveedor.Tag, checking FACTURADORELECTRONICO and FACTURADORVIRTUAL.
        If funcion.Validar_Tabla("FACTURADORELECTRONICO", "PROVEEDOR", "CODPROVEEDOR", txtNumProveedor.Tag, EmpCodigo) = 0 And
               funcion.Validar_Tabla("FACTURADORVIRTUAL", "PROVEEDOR", "CODPROVEEDOR", txtNumProveedor.Tag, EmpCodigo) = 0 Then

            If Fecha2.Text = "" Then
                Fecha2.Focus()
                Call Mensaje("Ingrese la validez de timbrado del proveedor")
                Return False
            Else
                ' Rejects the timbrado once today's short date is later than Fecha2.FechaDate.
                If Date.Now.ToShortDateString > Fecha2.FechaDate Then
                    Fecha2.Focus()
                    Call Mensaje("La fecha de validez del timbrado ha expirado!" & Environment.NewLine &
                             "Por favor, modifique el timbrado y la fecha de validez..")
                    Return False
                End If
            End If
        End If

        If txtDescomprobante.Text = "" Then
            txtDescomprobante.Focus()
            Call Mensaje("Ingrese comprobante")
            Return False
        ElseIf txtNroComprobante.Text = "" Then
            txtNroComprobante.Focus()
            Call Mensaje("Ingrese numero de comprobante")
            Return False
        ElseIf Fecha1.Text = "" Then
            Fecha1.Focus()
            Call Mensaje("Ingrese fecha")
            Return False
        ElseIf txtDesrubro.Text = "" Then
            txtDesrubro.Focus()
            Call Mensaje("Ingrese rubro")
            Return False
        ElseIf txtDeszona.Text = "" Then
            txtDeszona.Focus()
            Call Mensaje("Ingrese zona")
            Return False
        ElseIf rdbExentas.Checked = False And rdbDesglozado.Checked = False And rdbIncluido.Checked = False Then
            rdbExentas.Focus()
            Call Mensaje("Debe seleccionar el tipo de impuesto")
            Return False
        Else
            Dim swRadioButtonSeleccionado As Boolean = False
            ' Only RadioButtons placed directly in gpxFP are scanned, and any single checked one
            ' is enough.
            For Each rdb As RadioButton In gpxFP.Controls.Cast(Of Control)().Where(Function(control) TypeOf control Is RadioButton)
                If rdb.Checked = True Then
                    swRadioButtonSeleccionado = True
                End If
            Next
            If swRadioButtonSeleccionado = False Then
                rdbEfectivo.Focus()
                Call Mensaje("Debe seleccionar la forma de pago")
                Return False
            End If
        End If

        '*****************************************************************************
        'FORMA DE PAGO
        If pEfectivo.Visible = True Then
            ' At least one of the three amount boxes must be non-blank after trimming; their
            ' contents are not checked as numbers here.
            If txtEfeExenta.Text.Trim = "" And txtEfeGravada5.Text.Trim = "" And txtEfeGravada10.Text.Trim = "" Then
                Call Mensaje("Ingrese los importes de EFECTIVO")
                Return False
            End If
        End If

        If pCheque.Visible = True Then
            ' The cheque number is demanded only when rdbCheques is checked, so the cheque panel
            ' can pass without it for the other payment options.
            If txtNroCheque.Text.Trim = "" And rdbCheques.Checked = True Then
                txtNroCheque.Focus()
                Call Mensaje("Ingrese el numero de cheque")
                Return False
            End If

            If txtNumBanco.Text.Trim = "" Then
                txtNumBanco.Focus()
                Call Mensaje("Ingrese el banco")
                Return False
            End If

            ' Single quotes in the bank number are doubled so the value stays inside the SQL
            ' literal; an empty result means no account is joined to that bank.
            Dim CuentaBancaria As String = funcion.ConsultarDatoRapido("SELECT CB.NUMCUENTA FROM CUENTABANCARIA CB INNER JOIN BANCO B ON CB.CODBANCO = B.CODBANCO " &
                                                                       "WHERE B.NUMBANCO = '" & txtNumBanco.Text.Replace("'", "''") & "' ")
            If CuentaBancaria = "" Then
                txtNumBanco.Focus()
                Call Mensaje("Este Banco no posee Cuenta Bancaria")
                Return False
            End If

            If txtCheExenta.Text.Trim = "" And txtCheGravada5.Text.Trim = "" And txtCheGravada10.Text.Trim = "" Then
                Call Mensaje("Ingrese los importes de CHEQUE")
                Return False
            End If

        End If

        '*****************************************************************************

        If _swModificando = False Then
            ' Skipped while editing so a purchase is not flagged against itself. The last argument
            ' carries EmpCodigo plus extra conditions on timbrado, supplier and comprobante. The
            ' number is compared with hyphens removed, so 001-001-0000123 is looked up as
            ' 0010010000123. Val turns a blank Tag into 0.
            If funcion.Validar_Tabla("CODCOMPRA", "COMPRAS",
                                     " NUMCOMPRA ", txtNroComprobante.Text.Replace("-", ""),
                                     EmpCodigo & " AND NROTIMBRADO = '" & txtTimbradoProveedor.Text.Trim.Replace("'", "''") &
                                     "' AND CODPROVEEDOR = " & Val(txtNumProveedor.Tag) & "  AND CODCOMPROBANTE = " & Val(txtNumComprobante.Tag) & " ") > 0 Then

                Call Mensaje("Número de compra ya existe")
                txtNroComprobante.Focus()
                Return False

            End If
        End If

        ' Reached only when no earlier check returned False.
        Return True

    End Function

End Class
End Namespace

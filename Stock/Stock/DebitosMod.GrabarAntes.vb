' Validates a sales document entered on the form, checks stock, credit and permissions, then
' inserts it or updates it through sentVentas. The order is fixed: required-field checks, a
' per-line stock check, a credit-limit and installment check for credit sales, an optional
' authorization dialog, a duplicate-number check, vendor confirmation and commission calculation,
' and finally the write. Form-level fields such as autorizavenci, UsuarioVenta, comision,
' promediocomision, CargarFormaPago and CargarDatos carry state between these steps and the other
' members of the partial class. Any failed check shows a message and leaves with Exit Sub, so
' nothing is written; after a successful write the form is re-enabled, printed and reset.
Namespace Stock
Partial Public Class DebitosMod
    Inherits System.Windows.Forms.Form

#Region "Diseñador de Windows Forms"

#End Region

#Region "Variables"
#End Region

#Region "Propiedades"


#End Region

    ''' <summary>
    ''' The ElseIf chain stops at the first failing required field, shows a message and focuses that
    ''' control. Only when every field passes does the Else branch run the stock, credit, permission
    ''' and save steps.
    ''' </summary>
    Private Sub Grabar_ANTES()
        ' A Tag of 0 means nothing is selected in that lookup box. Currency, payment condition,
        ' price list and delivery person use the same test.
        If TextBox2.Tag = 0 Then
            Mensaje("Ingrese un Cliente")
            TextBox2.Focus()
        ElseIf TextBox6.Tag = 0 Then
            Mensaje("Ingrese una Moneda")
            TextBox6.Focus()
        ElseIf TxtMoneda1.Text = "" Then
            Mensaje("Ingrese una Cotizacion")
            TxtMoneda1.Focus()
        ElseIf Val(TxtMoneda1.Text) = 0.0 Then
            Mensaje("La cotizacion no puede ser 0")
            TxtMoneda1.Focus()
        ElseIf TxtMoneda2.Text = "" Then
            Mensaje("Ingrese una Cotizacion")
            TxtMoneda2.Focus()
        ElseIf Val(TxtMoneda2.Text) = 0.0 Then
            Mensaje("La cotizacion no puede ser 0")
            TxtMoneda2.Focus()
        ElseIf detVentas.Rows.Count = 0 Then
            ' No control is focused here because the missing data is in the detail grid rather
            ' than in a single field.
            Call Mensaje("El comprobante número " & TextBox4.Text & " no contiene lineas de Detalle ")
        ElseIf TextBox24.Tag = 0 Then
            Mensaje("Ingrese una Condicion de pago")
            TextBox24.Focus()
        ElseIf TextBox21.Tag = 0 Then
            Mensaje("Ingrese una Lista de Precio")
            TextBox21.Focus()
        ElseIf TextBox23.Tag = 0 Then
            Mensaje("Ingrese un Repartidor")
            TextBox23.Focus()

            'verifica que la cantidad ingresada este disponible en sus almacene
        Else
            Dim i As Integer
            ' One line without enough stock in the branch held in txtNumSucursal.Tag aborts the
            ' whole document. ValidarCantidad returning 0 is the failure signal.
            For i = 0 To detVentas.Rows.Count - 1
                If ValidarCantidad(detVentas.Rows(i)("CODPRODUCTO"), CLng(Val(txtNumSucursal.Tag)), detVentas.Rows(i)("CANTIDAD")) = 0 Then
                    MsgBox("El Producto " & detVentas.Rows(i)("CODIGO") & " " & detVentas.Rows(i)("DESCRIPCION") & vbCrLf & "no tiene stock suficiente para cubrir este pedido." & vbCrLf & "Esta factura no se procesará.", MsgBoxStyle.Information, "Verificación de Stock")
                    Exit Sub
                End If
            Next
            'Verifica si el cliente excede al limite de credito definido
            If TextBox13.Text = 1 Then
                Dim caso As Integer = 0
                ' Reset before each attempt. It is read again near the end to decide whether
                ' stored authorizations are cleared.
                autorizavenci = 0
                Dim sMensaje As String
                If (ControlLimite = 1) Then
                    Dim total As Decimal
                    Dim cot As Decimal
                    Dim base As Decimal
                    total = 0
                    cot = TxtMoneda1.Text
                    base = TxtMoneda12.Text
                    ' The exposure is the pending balance, plus cheques, plus this document
                    ' converted at TxtMoneda1's rate. Example: 1,000,000 + 500,000 + 100 × 7,000 =
                    ' 2,200,000; with LimiteCredito at 2,000,000, caso becomes 2 and the save
                    ' stops.
                    total = totalsaldo + totalcheques + (base * cot)
                    If total > LimiteCredito Then
                        caso = 2
                    End If
                End If
                ' With caso left at 0, no Case matches and the save continues.
                Select Case caso
                    Case 1
                        sMensaje = "El cliente tiene facturas pendientes de pago mayores a " & VencimientoFactura & " días, necesita autorización para facturar!!!"
                        MessageBox.Show(sMensaje)
                        Exit Sub
                    Case 2
                        sMensaje = "Este cliente supera su límite de crédito definido... Usted necesita autorización para facturar!!"
                        MessageBox.Show(sMensaje)
                        Exit Sub
                    Case 3
                        sMensaje = "Este cliente supera su límite de crédito definido y tiene facturas pendientes de pago mayores a " & VencimientoFactura & " días... Usted necesita autorización para facturar!!"
                        MessageBox.Show(sMensaje)
                        Exit Sub
                End Select
            End If
            'Fin de verificacion
            TextBox22.Text = ""
            If TextBox13.Text = 1 Then
                ' With no installments yet, cuotas() is opened and this call ends. The user must
                ' save again once the installments exist.
                If detCobranza.Rows().Count = 0 Then
                    Call cuotas()
                    Exit Sub
                Else
                    ' This refreshes TxtMoneda14 with the installment total so the comparison
                    ' below uses current rows.
                    Call MakeTotalesCobranza2()
                    ' An installment total that differs from the document total stops the save.
                    If CDec(TxtMoneda14.Text) <> CDec(TxtMoneda12.Text) Then
                        Call Mensaje("El importe total del Crédito debe coincidir con el importe total del Comprobante")
                        ' The payment-form mode is set to 3 and the credit option is focused, so
                        ' the user returns to editing installments.
                        CargarFormaPago = 3
                        RadioButton2.Focus()
                        Exit Sub
                    End If
                End If
            Else
                ' For a non-credit sale, the installment grid is rebuilt and bound to a new
                ' DataSet.
                Call MakeDataStyleCobranza()
                myDataSet2 = New Data.DataSet("detCobranza")
                DgCuotas.DataSource = myDataSet2.tables("detCobranza")
            End If

            UsuarioVenta = UsuCodigo
            ' A form Tag of 2 requires an authorization dialog. The dialog's Tag must be True, and
            ' the user still needs menu access to the Ventas module; otherwise nothing is saved.
            If Me.Tag = 2 Then

                Dim ACC As New AccesoAutorizado
                ACC.ShowDialog()
                If ACC.Tag = True Then
                    ModuloCodigo = "Ventas"
                    If sentFuncion.Entrar_OpciondeMenu(UsuCodigo, ModuloCodigo, EmpCodigo, NumSistemas) = 0 Then
                        MsgBox("Acceso Denegado... Usted no puede grabar este comprobante!!!", 16, "Control de Acceso")
                        Exit Sub
                    End If
                    UsuarioVenta = UsuCodigo
                Else
                    MsgBox("Acceso Denegado... Usted no puede grabar este comprobante!!!", 16, "Control de Acceso")
                    Exit Sub
                End If
            End If
            ' The duplicate check runs only for new documents. It compares the stored stamped
            ' number found for this branch and voucher type with the number typed in TextBox4.
            If Me.cmdGrabar.Text = "&Grabar" Then
                If sentFuncion.Descripcion_Tabla("NUMVENTATIMBRADO", "VENTAS", "CODSUCURSAL = " & Val(txtNumSucursal.Tag) & "  AND CODCOMPROBANTE = " & Val(TextBox3.Tag) & " AND NUMVENTATIMBRADO", TextBox4.Text, EmpCodigo) = TextBox4.Text Then
                    Call Mensaje("Comprobante ya Existe")
                    Exit Sub
                End If
            End If

            If Me.Tag = 1 Then
                Dim t As Decimal
                Dim cot As Decimal
                t = 0
                cot = TxtMoneda1.Text
                t = TxtMoneda12.Text
                t = t * cot
                ' The threshold uses the base-currency amount. Example: 20 × 7,000 = 140,000 on
                ' type "14" is below 200,000, so if the vendor is not "1", ConfirmarVendedor is
                ' asked.
                If (TextBox3.Text.Trim = "14" And t < 200000 And TextBox7.Text.Trim <> "1") Or (TextBox3.Text.Trim = "15" And t < 100000 And TextBox7.Text.Trim <> "1") Then
                    Call ConfirmarVendedor()

                    ' A "SI" answer replaces the vendor with number 1 and reloads its code, name
                    ' and commission percentage. An unknown code stops the save.
                    If sino = "SI" Then
                        TextBox7.Text = "1"
                        Label29.Text = ""
                        TextBox7.Tag = sentFuncion.Validar_Tabla("CODVENDEDOR", "VENDEDOR", "NUMVENDEDOR", TextBox7.Text, EmpCodigo)
                        If TextBox7.Tag = 0 Then
                            Mensaje("Codigo no existe...Verifique!!!")
                            TextBox7.Focus()
                            Exit Sub
                        End If
                        Label29.Text = sentFuncion.Descripcion_Tabla("DESVENDEDOR", "VENDEDOR", "NUMVENDEDOR", TextBox7.Text, EmpCodigo)
                        comision = sentFuncion.TraeImporte("PORCENCOMI", "VENDEDOR", "NUMVENDEDOR", TextBox7.Text, EmpCodigo)
                    End If
                End If
            End If

            If TxtMoneda27.Text.Length > 0 Then
                ' The net-price discount is applied before CalculaPromedioComision so the average
                ' commission reflects discounted prices.
                Call descuentaPrecioNeto()
            End If
            Call CalculaPromedioComision()

            If Me.cmdGrabar.Text = "&Grabar" Then

                ' insertar returns the new sale key into TextBox1, and 0 means the insert failed.
                ' The fixed named arguments at the end pass zero or "0" for order, quote, delivery
                ' and installment references.
                TextBox1.Text = sentVentas.insertar(TextBox6.Tag, UsuarioVenta, EmpCodigo, CInt(txtNumSucursal.Tag), TextBox2.Tag, TextBox3.Tag, TextBox4.Text, CDate(TextBox5.Text), TxtMoneda1.TxtMonedaBase, TxtMoneda2.TxtMonedaBase, TxtMoneda7.Tag, TxtMoneda8.Tag, TxtMoneda11.Tag, TxtMoneda10.TxtMonedaBase, 0, TextBox7.Tag, Estado, TextBox11.Text, detVentas, detCobranza, TextBox13.Text, IpMaquina, tipoprecio, TextBox18.Text, IpMaquina2, codcompro, TxtMoneda27.TxtMonedaBase, TextBox29.Tag, TextBox20.Tag, TextBox24.Tag, TextBox21.Tag, TextBox23.Tag, txtNumSucursal.Text, promediocomision, numSucursalPertenece, NroTimbrado, Val(lblPedido.Tag), vuelto, dtFormaCobro, dtCheque, dtTarjeta, dtNotaCredito, CodCobrador, StockNegativo, Timbrado:=TextBox45.Text, IVA_VENTAS:=IVA_VENTAS, IRE_VENTAS:=IRE_VENTAS, IRP_RSP_VENTAS:=IRP_RSP_VENTAS, NOIMPUTA_VENTAS:=NOIMPUTA_VENTAS, codPedido:="0", codpresupuesto:=0, entregado:=0, cuotas:="0")
                If TextBox1.Text = 0 Then
                    Mensaje("El registro no se ha grabado, vuelva a intentarlo")
                    Exit Sub
                End If
                ' The stored number can differ from the typed one. In that case the user is told
                ' the number that was actually saved.
                numero = sentFuncion.Descripcion_Tabla("NUMVENTA", "VENTAS", "CODVENTA", TextBox1.Text, EmpCodigo)
                If numero <> TextBox4.Text Then
                    Mensaje("Registro grabado con Numero de Comprobante: " & numero)
                Else
                    Mensaje("Registro grabado correctamente")
                End If
            End If
            If Me.cmdGrabar.Text = "&GrabarMod." Then
                ' Modificar updates the sale identified by the key already in TextBox1 and reports
                ' success as a Boolean.
                If sentVentas.Modificar(TextBox1.Text, TextBox6.Tag, UsuarioVenta, EmpCodigo, CInt(txtNumSucursal.Tag), TextBox2.Tag, TextBox3.Tag, TextBox4.Text, CDate(TextBox5.Text), TxtMoneda1.TxtMonedaBase, TxtMoneda2.TxtMonedaBase, TxtMoneda7.Tag, TxtMoneda8.Tag, TxtMoneda11.Tag, TxtMoneda10.TxtMonedaBase, 0, TextBox7.Tag, Estado, TextBox11.Text, detVentas, detCobranza, TextBox13.Text, IpMaquina, tipoprecio, TextBox18.Text, IpMaquina2, codcompro, TxtMoneda27.TxtMonedaBase, TextBox29.Tag, TextBox20.Tag, TextBox24.Tag, TextBox21.Tag, TextBox23.Tag, txtNumSucursal.Text, promediocomision, numSucursalPertenece, TextBox45.Text, 0) Then
                    Call Mensaje("Registro grabado correctamente")
                Else
                    Call Mensaje("El registro no se ha grabado, vuelva a intentarlo")
                    Exit Sub
                End If
            End If

            GroupBox2.Enabled = True
            GroupBox7.Enabled = True
            HabilitarBotones()
            cmdNuevo.Focus()
            ' CargarDatos is set before the follow-up writes below. A failure in those writes
            ' shows a message but does not undo the saved sale.
            CargarDatos = True
            If Not sentdetpc.ModificarDescuento(EmpCodigo, TextBox4.Tag, TextBox1.Text, TextBox5.Tag, 0, 0, UsuCodigo) Then
                Mensaje("Ha ocurrido un error al tratar de modificar")
            End If

            ' Stored authorizations for this machine, company, branch and user are cleared only
            ' when an authorization flag was set.
            If autorizavenci = 1 Or autorizalimi = 1 Then
                If Not sentautorizacion.Limpiar(IpMaquina, EmpCodigo, txtNumSucursal.Tag, UsuCodigo) Then
                    Mensaje("Ha ocurrido un error al tratar de modificar")
                End If
            End If
            ' Printing and the reset to a new document happen only after both the sale write and
            ' the follow-up writes have run.
            Call ImprimirComprobante()
            Call Nuevo()
        End If
    End Sub

End Class
End Namespace

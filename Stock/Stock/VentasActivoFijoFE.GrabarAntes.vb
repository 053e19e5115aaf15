' Checks and saves a fixed-asset sale form, then prints it and clears the form for the next entry.
' Grabar_ANTES runs a chain of field checks, a stock check on every detail row and, for credit
' sales, a credit-limit check and a check that the instalments match the total. It then asks for
' authorization when the form's Tag is 2, blocks duplicate numbers on new records, and may swap
' the seller when the form's Tag is 1. Only after all of that does it insert or modify the sale
' through sentVentas. It relies on form-level state such as autorizavenci, sino, comision, numero
' and promediocomision, which other members read or set.
Imports System.Xml.XPath
Imports System.Security.Cryptography
Imports FirmaDigital
Imports System.Windows
Imports System.Data.SqlClient

Namespace Stock
Partial Public Class VentasActivoFijoFE
    Inherits System.Windows.Forms.Form

    '/////////Forma de Cobro //////////////

    '////////////Fin//////////////////


    Private Sub Grabar_ANTES()

        ' The checks form one ElseIf chain, so each call reports only the first problem, focuses
        ' that control and saves nothing; a Tag of 0 counts as nothing selected.
        If TextBox2.Tag = 0 Then
            Mensaje("Ingrese un Cliente")
            TextBox2.Focus()
        ElseIf TextBox6.Tag = 0 Then
            Mensaje("Ingrese una Moneda")
            TextBox6.Focus()
        ElseIf TxtMoneda1.Text = "" Then
            Mensaje("Ingrese una Cotizacion")
            TxtMoneda1.Focus()
        ElseIf Val(TxtMoneda1.Text) = 0 Then
            Mensaje("La cotizacion no puede ser 0")
            TxtMoneda1.Focus()
        ElseIf TxtMoneda2.Text = "" Then
            Mensaje("Ingrese una Cotizacion")
            TxtMoneda2.Focus()
        ElseIf Val(TxtMoneda2.Text) = 0 Then
            Mensaje("La cotizacion no puede ser 0")
            TxtMoneda2.Focus()
        ElseIf detVentas.Rows.Count = 0 Then
            ' This case has no field to focus, because the missing data is the detail grid itself.
            Mensaje("El comprobante número " & TextBox4.Text & " no contiene lineas de Detalle ")
        ElseIf TextBox24.Tag = 0 Then
            Mensaje("Ingrese una Condicion de pago")
            TextBox24.Focus()
        ElseIf TextBox21.Tag = 0 Then
            Mensaje("Ingrese una Lista de Precio")
            TextBox21.Focus()
        ElseIf TextBox23.Tag = 0 Then
            Mensaje("Ingrese un Repartidor")
            TextBox23.Focus()
        Else
            Dim i As Integer
            ' Every detail row is checked against the stock of the branch in txtNumSucursal.Tag
            ' before anything is saved, and the first row for which ValidarCantidad returns 0
            ' cancels the whole save.
            For i = 0 To detVentas.Rows.Count - 1

                If ValidarCantidad(detVentas.Rows(i).Item("CODPRODUCTO"), Val(txtNumSucursal.Tag), CDec(detVentas.Rows(i).Item("CANTIDAD"))) = 0 Then

                    MsgBox("El Producto " & detVentas.Rows(i).Item("CODIGO") & " " & detVentas.Rows(i).Item("DESCRIPCION") & vbCrLf & _
                         "no tiene stock suficiente para cubrir este pedido." & vbCrLf & _
                         "Esta factura no se procesará.", MsgBoxStyle.Information, "Verificación de Stock")
                    Exit Sub
                End If
            Next

            '-------------Limite de Credito--------------------
            If CDbl(TextBox13.Text) = 1 Then
                ' The credit block runs only when TextBox13 holds 1, the same test that later
                ' picks the instalment path.
                Dim situacion As Integer = 0
                ' autorizavenci is reset on every credit save, and its value later decides whether
                ' the stored authorization is cleared after saving.
                autorizavenci = 0
                If ControlLimite = 1 Then
                    Dim LimiteActual As Decimal = 0
                    Dim Tc As Decimal = CDec(TxtMoneda1.Text)
                    Dim importeActualpyg As Decimal = CDec(TxtMoneda12.Text)
                    ' The current total is converted with the rate in TxtMoneda1 and added to the
                    ' open balances. For example, 1,000,000 saldo + 500,000 cheques + 100 × 7,000
                    ' = 2,200,000, which is over a limit of 2,000,000, so situacion becomes 2.
                    LimiteActual = totalsaldo + totalcheques + (importeActualpyg * Tc)
                    If LimiteActual > LimiteCredito Then
                        situacion = 2
                    End If
                End If
                Dim textoMensaje As String
                ' A situacion of 0 matches no case and the save goes on; each case that matches
                ' shows its text and stops.
                Select Case situacion
                    Case 1
                        textoMensaje = "El cliente tiene facturas pendientes de pago mayores a " & VencimientoFactura & " días, necesita autorización para facturar!!!"
                        MessageBox.Show(textoMensaje)
                        Exit Sub
                    Case 2
                        textoMensaje = "Este cliente supera su límite de crédito definido... Usted necesita autorización para facturar!!"
                        MessageBox.Show(textoMensaje)
                        Exit Sub
                    Case 3
                        textoMensaje = "Este cliente supera su límite de crédito definido y tiene facturas pendientes de pago mayores a " & VencimientoFactura & " días... Usted necesita autorización para facturar!!"
                        MessageBox.Show(textoMensaje)
                        Exit Sub
                End Select
            End If
            '-------------Limite de Credito--------------------

            TextBox22.Text = ""

            If CDbl(TextBox13.Text) = 1 Then

                If detCobranza.Rows.Count = 0 Then
                    ' With no instalment rows yet, cuotas() is called and the save stops, so the
                    ' user must press save again once instalments exist.
                    cuotas()
                    Exit Sub
                Else
                    ' Totals are recomputed first so that TxtMoneda14 reflects the current
                    ' instalment rows before it is compared.
                    MakeTotalesCobranza2()
                    Dim importetotalcredito As Decimal = CDec(TxtMoneda14.Text)
                    Dim importeTotalGs As Decimal = CDec(TxtMoneda12.Text)
                    ' A credit total that differs from the document total blocks the save.
                    If importetotalcredito <> importeTotalGs Then
                        Mensaje("El importe total del Crédito debe coincidir con el importe total del Comprobante")
                        CargarFormaPago = 3
                        RadioButton2.Focus()
                        Exit Sub
                    End If
                End If
            Else
                ' A cash sale rebinds the instalment grid to a new DataSet, so the grid no longer
                ' shows earlier credit rows.
                MakeDataStyleCobranza()

                myDataSet2 = New DataSet("detCobranza")
                DgCuotas.DataSource = myDataSet2.tables("detCobranza")
            End If
            ' The logged-in user is the default seller user passed to the insert and modify calls.
            UsuarioVenta = UsuCodigo

            ' A Tag of 2 requires the AccesoAutorizado dialog to set its Tag to True and the user
            ' to hold the "Ventas" menu option; either failure stops the save.
            If Me.Tag = 2 Then
                Dim frm As New AccesoAutorizado
                frm.ShowDialog()
                If frm.Tag = True Then
                    ModuloCodigo = "Ventas"
                    If sentFuncion.Entrar_OpciondeMenu(UsuCodigo, ModuloCodigo, EmpCodigo, NumSistemas) = 0 Then
                        MsgBox("Acceso Denegado... Usted no puede grabar este comprobante!!!", MsgBoxStyle.Critical + MsgBoxStyle.OkOnly, "Control de Acceso")
                        Exit Sub
                    Else
                        UsuarioVenta = UsuCodigo
                    End If
                Else
                    MsgBox("Acceso Denegado... Usted no puede grabar este comprobante!!!", MsgBoxStyle.Critical + MsgBoxStyle.OkOnly, "Control de Acceso")
                    Exit Sub
                End If
            End If

            If Me.cmdGrabar.Text = "&Grabar" Then
                ' Only new records are checked for duplicates. The lookup filters by branch and
                ' voucher type and returns NUMVENTATIMBRADO, and a value equal to the typed number
                ' means that number is already used.
                If sentFuncion.Descripcion_Tabla("NUMVENTATIMBRADO", "VENTAS", "CODSUCURSAL = " & Val(txtNumSucursal.Tag) & "  AND CODCOMPROBANTE = " & Val(TextBox3.Tag) & " AND NUMVENTATIMBRADO", TextBox4.Text, EmpCodigo) = TextBox4.Text Then
                    Mensaje("Comprobante ya Existe")
                    Exit Sub
                End If
            End If

            ' The amount is converted to base currency before the limits are tested. For example,
            ' 30 × 6,000 = 180,000 is under 200,000, so voucher type "14" with a seller other than
            ' "1" asks for confirmation.
            If Me.Tag = 1 Then
                Dim importe As Decimal = 0
                Dim cotiza As Decimal = CDec(TxtMoneda1.Text)
                importe = CDec(TxtMoneda12.Text)
                importe = importe * cotiza
                If (TextBox3.Text.Trim = "14" And importe < 200000 And TextBox7.Text.Trim <> "1") Or (TextBox3.Text.Trim = "15" And importe < 100000 And TextBox7.Text.Trim <> "1") Then
                    ConfirmarVendedor()
                    ' When confirmed, the seller becomes number 1 and its code, name and
                    ' commission are reloaded; an unknown code stops the save.
                    If sino = "SI" Then
                        TextBox7.Text = "1"
                        Label29.Text = ""
                        TextBox7.Tag = sentFuncion.Validar_Tabla("CODVENDEDOR", "VENDEDOR", "NUMVENDEDOR", TextBox7.Text, EmpCodigo)
                        If TextBox7.Tag = 0 Then
                            Mensaje("Codigo no existe...Verifique!!!")
                            TextBox7.Focus()
                            Exit Sub
                        Else
                            Label29.Text = sentFuncion.Descripcion_Tabla("DESVENDEDOR", "VENDEDOR", "NUMVENDEDOR", TextBox7.Text, EmpCodigo)
                            comision = sentFuncion.TraeImporte("PORCENCOMI", "VENDEDOR", "NUMVENDEDOR", TextBox7.Text, EmpCodigo)
                        End If
                    End If
                End If

            End If


            ' The net-price discount is applied only when TxtMoneda27 has text.
            If TxtMoneda27.Text.Length > 0 Then
                descuentaPrecioNeto()
            End If


            ' This runs before both save calls, which take promediocomision as an argument.
            CalculaPromedioComision()

            If Me.cmdGrabar.Text = "&Grabar" Then

                ' insertar returns the new record key into TextBox1, and 0 means nothing was
                ' written.
                TextBox1.Text = sentVentas.insertar(TextBox6.Tag, UsuarioVenta, EmpCodigo, txtNumSucursal.Tag, TextBox2.Tag, TextBox3.Tag, TextBox4.Text, TextBox5.Text, TxtMoneda1.TxtMonedaBase, TxtMoneda2.TxtMonedaBase, TxtMoneda7.Tag, TxtMoneda8.Tag, TxtMoneda11.Tag, TxtMoneda10.TxtMonedaBase, 0, TextBox7.Tag, Estado, TextBox11.Text, detVentas, detCobranza, TextBox13.Text, IpMaquina, tipoprecio, TextBox18.Text, IpMaquina2, codcompro, TxtMoneda27.TxtMonedaBase, TextBox29.Tag, TextBox20.Tag, TextBox24.Tag, TextBox21.Tag, TextBox23.Tag, txtNumSucursal.Text, promediocomision, numSucursalPertenece, NroTimbrado, Val(lblPedido.Tag), vuelto, dtFormaCobro, dtCheque, dtTarjeta, dtNotaCredito, CodCobrador, StockNegativo, Timbrado:=NroTimbrado, IVA_VENTAS:=Principal.IVA_VENTAS, IRE_VENTAS:=Principal.IRE_VENTAS, IRP_RSP_VENTAS:=Principal.IRP_RSP_VENTAS, NOIMPUTA_VENTAS:=Principal.NOIMPUTA_VENTAS, codPedido:="0", codpresupuesto:=0, entregado:=0, cuotas:="0")

                If TextBox1.Text = 0 Then
                    Mensaje("El registro no se ha grabado, vuelva a intentarlo")
                    Exit Sub
                Else
                    '<RECUPERA EL NUMERO DE FACTURA QUE SE GRABÓ EN EL REGISTRO>
                    numero = sentFuncion.Descripcion_Tabla("NUMVENTA", "VENTAS", "CODVENTA", TextBox1.Text, EmpCodigo)
                    ' The stored number is read back by key, because the saved number can differ
                    ' from the one typed in TextBox4, and the user is told when it does.
                    If numero <> TextBox4.Text Then
                        Mensaje("Registro grabado con Numero de Comprobante: " & numero)
                    Else
                        Mensaje("Registro grabado correctamente")
                    End If
                    '<RECUPERA EL NUMERO DE FACTURA QUE SE GRABÓ EN EL REGISTRO>
                End If

            End If


            ' The modify path is chosen by the button caption and returns a Boolean instead of a
            ' key.
            If Me.cmdGrabar.Text = "&GrabarMod." Then
                If sentVentas.Modificar(TextBox1.Text, TextBox6.Tag, UsuarioVenta, EmpCodigo, txtNumSucursal.Tag, TextBox2.Tag, TextBox3.Tag, TextBox4.Text, TextBox5.Text, TxtMoneda1.TxtMonedaBase, TxtMoneda2.TxtMonedaBase, TxtMoneda7.Tag, TxtMoneda8.Tag, TxtMoneda11.Tag, TxtMoneda10.TxtMonedaBase, 0, TextBox7.Tag, Estado, TextBox11.Text, detVentas, detCobranza, TextBox13.Text, IpMaquina, tipoprecio, TextBox18.Text, IpMaquina2, codcompro, TxtMoneda27.TxtMonedaBase, TextBox29.Tag, TextBox20.Tag, TextBox24.Tag, TextBox21.Tag, TextBox23.Tag, txtNumSucursal.Text, promediocomision, numSucursalPertenece, NroTimbrado, 0) Then
                    Mensaje("Registro grabado correctamente")
                Else
                    Mensaje("El registro no se ha grabado, vuelva a intentarlo")
                    Exit Sub
                End If

            End If

            ' From here on the record is already saved, so later failures only show a message and
            ' do not undo the save.
            CheckBox1.Enabled = True
            GroupBox2.Enabled = True
            GroupBox7.Enabled = True

            HabilitarBotones()

            Me.cmdNuevo.Focus()
            CargarDatos = True
            ' A failed discount update is reported, but printing and the form reset still go
            ' ahead.
            If Not sentdetpc.ModificarDescuento(EmpCodigo, TextBox4.Tag, TextBox1.Text, TextBox5.Tag, 0, 0, UsuCodigo) Then
                Mensaje("Ha ocurrido un error al tratar de modificar")
            End If

            If (autorizavenci = 1 Or autorizalimi = 1) Then
                ' Any authorization used for this sale is cleared for this machine, branch and
                ' user; CLng requires IpMaquina to hold a numeric value.
                If Not sentautorizacion.Limpiar(CLng(IpMaquina), EmpCodigo, CLng(Me.txtNumSucursal.Tag), UsuCodigo) Then
                    Mensaje("Ha ocurrido un error al tratar de modificar")
                End If
            End If

            ' The voucher is printed before Nuevo resets the form, so printing still sees the
            ' saved values.
            Call ImprimirComprobante()

            Nuevo()
        End If
    End Sub

End Class
End Namespace

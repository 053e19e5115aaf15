' Checks and saves the sales document on this form, then prints it. The checks run in a fixed
' order: header fields, exchange rates, detail lines, stock, the credit limit, instalments, the
' access check, duplicate numbers and seller confirmation. The first check that fails shows a
' message and returns before any insert or modify call. The caption of cmdGrabar chooses the path:
' "&Grabar" inserts a new record and "&GrabarMod." modifies one. Me.Tag and TextBox13 turn the
' access, seller and credit checks on or off. The method shares form-level state such as
' detVentas, detCobranza, UsuarioVenta and the authorisation flags with the form's other methods.
Imports System.Data.SqlClient
Imports CrystalDecisions.CrystalReports.Engine
Imports CrystalDecisions.Shared

Namespace Stock
Partial Public Class Debitos2
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' The Tag values of the lookup boxes hold resolved codes, and 0 is taken to mean that nothing
    ''' was chosen. So each required field below is checked by its Tag, not by its text.
    ''' </summary>
    Private Sub Grabar_ANTES()
        If TextBox2.Tag = 0 Then
            Mensaje("Ingrese un Cliente")
            TextBox2.Focus()
            Exit Sub
        End If

        If TextBox6.Tag = 0 Then
            Mensaje("Ingrese una Moneda")
            TextBox6.Focus()
            Exit Sub
        End If

        If TxtMoneda1.Text = "" Then
            Mensaje("Ingrese una Cotizacion")
            TxtMoneda1.Focus()
            Exit Sub
        End If
        ' Val returns 0 for text that does not start with a number, so a non-numeric rate is
        ' rejected here as well as a literal 0.
        If Val(TxtMoneda1.Text) = 0 Then
            Mensaje("La cotizacion no puede ser 0")
            TxtMoneda1.Focus()
            Exit Sub
        End If
        If TxtMoneda2.Text = "" Then
            Mensaje("Ingrese una Cotizacion")
            TxtMoneda2.Focus()
            Exit Sub
        End If
        If Val(TxtMoneda2.Text) = 0 Then
            Mensaje("La cotizacion no puede ser 0")
            TxtMoneda2.Focus()
            Exit Sub
        End If

        ' A document with no detail rows is never saved. The message quotes the number typed in
        ' TextBox4.
        If detVentas.Rows.Count = 0 Then
            Mensaje("El comprobante número " & TextBox4.Text & " no contiene lineas de Detalle ")
            Exit Sub
        End If

        '----------------------------------------------------------------
        ' Controla que exista condicion de pago.
        '----------------------------------------------------------------
        If TextBox24.Tag = 0 Then
            Mensaje("Ingrese una Condicion de pago")
            TextBox24.Focus()
            Exit Sub
        End If


        '----------------------------------------------------------------
        ' Controla que exista Lista de Precio
        '----------------------------------------------------------------
        If TextBox21.Tag = 0 Then
            Mensaje("Ingrese una Lista de Precio")
            TextBox21.Focus()
            Exit Sub
        End If

        If TextBox23.Tag = 0 Then
            Mensaje("Ingrese un Repartidor")
            TextBox23.Focus()
            Exit Sub
        End If

        '---------------------------------------------------------------
        'Verifica el  stock para Grabar y Grabar/mod.
        '---------------------------------------------------------------

        Dim i As Integer
        For i = 0 To detVentas.Rows.Count - 1
            ' Each row is checked with its product code, the branch code from txtNumSucursal.Tag
            ' and its quantity. The first row for which ValidarCantidad returns 0 stops the whole
            ' save, so the later rows are not checked.
            If ValidarCantidad(detVentas.Rows(i).Item("CODPRODUCTO"), Val(txtNumSucursal.Tag), detVentas.Rows(i).Item("CANTIDAD")) = 0 Then
                MsgBox("El Producto " & detVentas.Rows(i).Item("CODIGO") & " " & detVentas.Rows(i).Item("DESCRIPCION") & vbCrLf & "no tiene stock suficiente para cubrir este pedido." & vbCrLf & "Esta factura no se procesará.", MsgBoxStyle.Information, "Verificación de Stock")
                Exit Sub
            End If
        Next i


        ' The credit-limit check runs only when TextBox13 holds 1. The same test later decides
        ' whether instalments are required.
        If TextBox13.Text = 1 Then

            ' Only 0 and 2 are assigned in this method. The status stays 0 unless ControlLimite is
            ' 1 and the projected balance is over LimiteCredito.
            Dim LimiteCreditoS As Integer    '0 ok, 1 es venci, 2 limite, y 3 ambas
            LimiteCreditoS = 0
            autorizavenci = 0

            If ControlLimite = 1 Then
                Dim varsaldototalcte As Decimal  ' todo el saldo del cliente en guaranis sin limites
                Dim importe As Decimal


                varsaldototalcte = 0

                Dim operar As Decimal

                importe = TxtMoneda1.Text
                operar = TxtMoneda12.Text

                ' The projected exposure is the open balance plus the cheques plus this document.
                ' For example, totalsaldo 1,000,000 + totalcheques 500,000 + total 100 × rate
                ' 7,000 gives 2,200,000. That is over a limit of 2,000,000, so the status becomes
                ' 2.
                varsaldototalcte = totalsaldo + totalcheques + (operar * importe)

                If varsaldototalcte > LimiteCredito Then
                    LimiteCreditoS = 2
                End If
            End If

            Dim respu As String
            ' Any status that has a case here shows its message and aborts the save. Status 0
            ' falls through.
            Select Case LimiteCreditoS
                Case 1
                    respu = "El cliente tiene facturas pendientes de pago mayores a " & VencimientoFactura & " días, necesita autorización para facturar!!!"
                    MessageBox.Show(respu)
                    Exit Sub
                Case 2
                    respu = "Este cliente supera su límite de crédito definido... Usted necesita autorización para facturar!!"
                    MessageBox.Show(respu)
                    Exit Sub
                Case 3
                    respu = "Este cliente supera su límite de crédito definido y tiene facturas pendientes de pago mayores a " & VencimientoFactura & " días... Usted necesita autorización para facturar!!"
                    MessageBox.Show(respu)
                    Exit Sub
            End Select
        End If

        '-----------------------------------------
        '       Control Limite de Credito
        '-----------------------------------------

        TextBox22.Text = ""
        If TextBox13.Text = 1 Then

            ' If no instalments exist yet, cuotas() is opened and the save stops, so the user must
            ' press save again after filling them.
            If detCobranza.Rows.Count = 0 Then
                cuotas()
                Exit Sub
            End If

            ' The instalment totals are recomputed first so that TxtMoneda14 is current. For
            ' example, instalments adding up to 300 against a document total of 310 are rejected.
            ' CargarFormaPago is set to 3 and the focus goes to RadioButton2.
            MakeTotalesCobranza2()
            ' Instalments that do not add up to the document total are rejected.
            If CDec(TxtMoneda14.Text) <> CDec(TxtMoneda12.Text) Then
                Mensaje("El importe total del Crédito debe coincidir con el importe total del Comprobante")
                CargarFormaPago = 3
                RadioButton2.Focus()
                Exit Sub
            End If
        Else
            ' On the non-credit path the instalment grid is rebuilt. The new DataSet has no
            ' tables, so Tables("detCobranza") returns Nothing and the grid is left unbound.
            MakeDataStyleCobranza()
            myDataSet2 = New DataSet("detCobranza")
            DgCuotas.DataSource = myDataSet2.tables("detCobranza")
        End If

        ' The logged-in user is the default seller user. It can be replaced in the Me.Tag = 2
        ' branch below.
        UsuarioVenta = Stock.Principal.UsuCodigo

        If Me.Tag = 2 Then
            Dim acceso As New AccesoAutorizado

            ' The dialog reports success through its Tag. After that, Entrar_OpciondeMenu must
            ' return a non-zero value for the "Ventas" module, or the save is denied.
            acceso.ShowDialog()
            If acceso.Tag = True Then
                Stock.Principal.ModuloCodigo = "Ventas"
                If sentFuncion.Entrar_OpciondeMenu(Stock.Principal.UsuCodigo, Stock.Principal.ModuloCodigo, Stock.Principal.EmpCodigo, Stock.Principal.NumSistemas) = 0 Then
                    MsgBox("Acceso Denegado... Usted no puede grabar este comprobante!!!", MsgBoxStyle.Critical, "Control de Acceso")
                    Exit Sub
                End If
                'lo almaceno en la Venta como usuario que grabo.
                UsuarioVenta = Stock.Principal.UsuCodigo
            Else
                MsgBox("Acceso Denegado... Usted no puede grabar este comprobante!!!", MsgBoxStyle.Critical, "Control de Acceso")
                Exit Sub
            End If
        End If

        'verificar que no exista el comprobante 
        If cmdGrabar.Text = "&Grabar" Then
            ' The duplicate check runs only when inserting. It looks up NUMVENTATIMBRADO for the
            ' same branch and voucher type with the typed number, and if the lookup returns that
            ' number the save stops.
            If sentFuncion.Descripcion_Tabla("NUMVENTATIMBRADO", "VENTAS", "CODSUCURSAL = " & Val(txtNumSucursal.Tag) & "  AND CODCOMPROBANTE = " & Val(TextBox3.Tag) & " AND NUMVENTATIMBRADO", TextBox4.Text, Stock.Principal.EmpCodigo) = TextBox4.Text Then
                Mensaje("Comprobante ya Existe")
                Exit Sub
            End If
        End If


        '--------------------------------------------------------------------
        '------------ Control Vendedn
        If Me.Tag = 1 Then
            ' The total is converted with the first rate. For example, a total of 30 at rate 5,000
            ' gives 150,000. That is under the 200,000 threshold for type "14", so the seller is
            ' confirmed, but it is not under the 100,000 threshold for type "15". Seller "1" is
            ' never asked about.
            Dim Tcambio As Decimal = TxtMoneda1.Text
            Dim totSumaTipoCambio As Decimal = 0
            totSumaTipoCambio = TxtMoneda12.Text
            totSumaTipoCambio = totSumaTipoCambio * Tcambio
            If (TextBox3.Text.Trim = "14" And (totSumaTipoCambio < 200000) And TextBox7.Text.Trim <> "1") Or (TextBox3.Text.Trim = "15" And (totSumaTipoCambio < 100000) And TextBox7.Text.Trim <> "1") Then
                Call ConfirmarVendedor()
                ' If the user accepts, the seller is forced to number 1, and its code, name and
                ' commission are reloaded. Any other answer keeps the current seller.
                If sino = "SI" Then
                    TextBox7.Text = "1"
                    Label29.Text = ""
                    ' Validar_Tabla returns the code of the seller, and 0 means the number does
                    ' not exist.
                    TextBox7.Tag = sentFuncion.Validar_Tabla("CODVENDEDOR", "VENDEDOR", "NUMVENDEDOR", TextBox7.Text, Stock.Principal.EmpCodigo)
                    If TextBox7.Tag = 0 Then
                        Mensaje("Codigo no existe...Verifique!!!")
                        TextBox7.Focus()
                        Exit Sub
                    Else
                        Label29.Text = sentFuncion.Descripcion_Tabla("DESVENDEDOR", "VENDEDOR", "NUMVENDEDOR", TextBox7.Text, Stock.Principal.EmpCodigo)
                        comision = sentFuncion.TraeImporte("PORCENCOMI", "VENDEDOR", "NUMVENDEDOR", TextBox7.Text, Stock.Principal.EmpCodigo)
                    End If
                End If
            End If
        End If

        '------------------------------------------------------
        If TxtMoneda27.Text.Length > 0 Then
            ' The net-price discount is applied only when TxtMoneda27 has text. It runs before the
            ' commission average and the save, which use the resulting values.
            descuentaPrecioNeto()
        End If
        '-------------------------------------------------------

        '-------------------------------------------
        'Control de promedio de comisión
        '-------------------------------------------
        Call CalculaPromedioComision()
        '-------------------------------------------
        If cmdGrabar.Text = "&Grabar" Then

            ' The insert returns the new CODVENTA into TextBox1. A value of 0 means nothing was written.
            TextBox1.Text = sentVentas.insertar(TextBox6.Tag, UsuarioVenta, Stock.Principal.EmpCodigo, txtNumSucursal.Tag, TextBox2.Tag, TextBox3.Tag, TextBox4.Text, TextBox5.Text, TxtMoneda1.TxtMonedaBase, TxtMoneda2.TxtMonedaBase, TxtMoneda7.Tag, TxtMoneda8.Tag, TxtMoneda11.Tag, TxtMoneda10.TxtMonedaBase, 0, TextBox7.Tag, Estado, TextBox11.Text, detVentas, detCobranza, TextBox13.Text, Stock.Principal.IpMaquina, tipoprecio, TextBox18.Text, Stock.Principal.IpMaquina2, codcompro, TxtMoneda27.TxtMonedaBase, TextBox29.Tag, TextBox20.Tag, TextBox24.Tag, TextBox21.Tag, TextBox23.Tag, txtNumSucursal.Text, promediocomision, numSucursalPertenece, Stock.Principal.NroTimbrado, Val(lblPedido.Tag), vuelto, dtFormaCobro, dtCheque, dtTarjeta, dtNotaCredito, Stock.Principal.CodCobrador, StockNegativo, Timbrado:=TextBox45.Text, IVA_VENTAS:=Stock.Principal.IVA_VENTAS, IRE_VENTAS:=Stock.Principal.IRE_VENTAS, IRP_RSP_VENTAS:=Stock.Principal.IRP_RSP_VENTAS, NOIMPUTA_VENTAS:=Stock.Principal.NOIMPUTA_VENTAS, codPedido:="0", codpresupuesto:=0, entregado:=0, cuotas:="0")
            ' On success the stored number is read back by CODVENTA.
            If TextBox1.Text = 0 Then
                Mensaje("El registro no se ha grabado, vuelva a intentarlo")
                Exit Sub
            Else

                'grabamos correctamente
                numero = sentFuncion.Descripcion_Tabla("NUMVENTA", "VENTAS", "CODVENTA", Me.TextBox1.Text, Stock.Principal.EmpCodigo)
                ' If the stored NUMVENTA differs from the typed number, the message tells the user
                ' the number that was actually used.
                If numero <> TextBox4.Text Then
                    Mensaje("Registro grabado con Numero de Comprobante: " & numero)
                Else
                    Mensaje("Registro grabado correctamente")
                End If
            End If
        End If


        ' Modify mode sends the existing CODVENTA from TextBox1 plus mostly the same header,
        ' detail and instalment data as the insert. It gets back True or False instead of a new
        ' code.
        If cmdGrabar.Text = "&GrabarMod." Then

            If sentVentas.Modificar(TextBox1.Text,
            TextBox6.Tag,
            UsuarioVenta,
            Stock.Principal.EmpCodigo,
            txtNumSucursal.Tag,
            TextBox2.Tag,
            TextBox3.Tag,
            TextBox4.Text,
            TextBox5.Text,
            TxtMoneda1.TxtMonedaBase,
            TxtMoneda2.TxtMonedaBase,
            TxtMoneda7.Tag,
            TxtMoneda8.Tag,
            TxtMoneda11.Tag,
            TxtMoneda10.TxtMonedaBase,
            0,
            TextBox7.Tag,
            Estado,
            TextBox11.Text,
            detVentas,
            detCobranza,
            TextBox13.Text,
            Stock.Principal.IpMaquina,
            tipoprecio,
            TextBox18.Text,
            Stock.Principal.IpMaquina2,
            codcompro, TxtMoneda27.TxtMonedaBase,
            TextBox29.Tag, TextBox20.Tag, TextBox24.Tag, TextBox21.Tag, TextBox23.Tag, txtNumSucursal.Text, promediocomision, numSucursalPertenece, TextBox45.Text,
            0) Then


                Mensaje("Registro grabado correctamente")
            Else
                Mensaje("El registro no se ha grabado, vuelva a intentarlo")
                Exit Sub
            End If

        End If

        ' This point is reached after the save branch for the current caption has not failed. The
        ' form is unlocked and CargarDatos is set for the next load.
        GroupBox2.Enabled = True
        GroupBox7.Enabled = True
        HabilitarBotones()
        cmdNuevo.Focus()
        CargarDatos = True

        ' A failure here only shows a warning. The document is already saved and nothing is
        ' undone.
        If (sentdetpc.ModificarDescuento(Stock.Principal.EmpCodigo, TextBox4.Tag, TextBox1.Text, TextBox5.Tag, 0, 0, Stock.Principal.UsuCodigo)) = False Then
            Mensaje("Ha ocurrido un error al tratar de modificar")
        End If
        ' Stored authorisations for this machine, company, branch and user are cleared only when
        ' one of the flags is 1. autorizavenci is reset to 0 only on the credit path, and
        ' autorizalimi is not set in this method.
        If (autorizavenci = 1 Or autorizalimi = 1) Then
            If sentautorizacion.Limpiar(Principal.IpMaquina, Principal.EmpCodigo, txtNumSucursal.Tag, Principal.UsuCodigo) = False Then
                Mensaje("Ha ocurrido un error al tratar de modificar")
            End If

        End If

        ' Printing and Nuevo() run only at the end. Every earlier Exit Sub skips both.
        ImprimirComprobante()
        Nuevo()

    End Sub

End Class
End Namespace

Namespace Stock
Partial Public Class CompraCOPIAVerificacion
    Inherits System.Windows.Forms.Form

    Private Sub TextBox4_Validated(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox4.Validated

#Region "Variables"
        Dim buscarcompra As Long
        Dim buscartipo, buscarproveedor As Long
        Dim FechaVencimientoTimbrado As String
        Dim DesdeNum, HastaNum As Long
#End Region

        If cmdGrabar.Enabled = True Then
            If cmdGrabar.Text = "&Grabar" Or cmdGrabar.Text = "&GrabarMod." Then
                If TextBox4.Text.Length > 0 Then
                    Dim Numcabeza As Long = TextBox4.Text
                    Dim fechaval As String = Fecha1.Text
                    Dim varcontroltimbrado As String = Principal.funcion.Descripcion_Tabla("CONTROLTIMBRADO", "TIPOCOMPROBANTE", " CODCOMPROBANTE ", TextBox3.Tag, Principal.EmpCodigo)
                    ''''validacion para verificar que la fecha de vencimiento del timbrado actual sea mayor a la actual fecha de emision ingresada      AGREGADO EL 14.05.2021
                    If Not (TextBox3.Text = "AUC" Or TextBox3.Text = "EX" Or TextBox3.Text = "REVER" Or TextBox3.Text = "TIC") Then
                        If varcontroltimbrado = 1 Then
                            FechaVencimientoTimbrado = Principal.funcion.Descripcion_Tabla("FECHAVALIDEZ", "PROVEEDORTIMBRADO", "CODPROVEEDOR= " & Me.TextBox2.Tag & " AND NUMTIMBRADO ", Me.TextBox24.Text, Principal.EmpCodigo)
                            If FechaVencimientoTimbrado = "0" Then
                                MsgBox("El numero de timbrado no corresponde a ese Proveedor o no se encuentra en PROVEEDOR TIMBRADO. Favor verificar!")
                                limpiar2()
                                TextBox24.Focus()
                                Exit Sub
                            End If
                            If CDate(FechaVencimientoTimbrado) < CDate(fechaval) Then
                                Principal.Mensaje("El timbrado ingresado ha expirado.", WinPopup1)
                                limpiar2()
                                TextBox24.Focus()
                                Exit Sub
                            End If
                            TextBox4.SelectionStart = 0 : TextBox4.SelectionLength = 6

                            Dim num As String = TextBox4.SelectedText
                            Dim NumCantidadAplicado As Integer
                            If num.Trim.Length < 6 Then
                                For NumCantidadAplicado = 1 To 6 - num.Trim.Length
                                    num = "0" & num
                                Next
                            End If
                            DesdeNum = Principal.funcion.Validar_Tabla("DESDENUMERO", "PROVEEDORTIMBRADO", "CODPROVEEDOR=" & Me.TextBox2.Tag & " AND NUMTIMBRADO= " & Val(Me.TextBox24.Text) & " AND PUNTOEXPEDICION ", num, Principal.EmpCodigo)
                            HastaNum = Principal.funcion.Validar_Tabla("HASTANUMERO", "PROVEEDORTIMBRADO", "CODPROVEEDOR=" & Me.TextBox2.Tag & " AND NUMTIMBRADO= " & Val(Me.TextBox24.Text) & " AND PUNTOEXPEDICION ", num, Principal.EmpCodigo)
                            ACTIVO = Principal.funcion.Validar_Tabla("ESTADOTIMBRADO", "PROVEEDORTIMBRADO", "CODPROVEEDOR=" & Me.TextBox2.Tag & " AND NUMTIMBRADO", Me.TextBox24.Text, Principal.EmpCodigo)
                            'verifica que el comprobante ingresado corresponda a el rango del timbrado actual
                            If Numcabeza < DesdeNum Or Numcabeza > HastaNum Then
                                Principal.Mensaje("El numero de comprobante no esta dentro del rango de ese timbrado. Favor verificar!", WinPopup1)
                                Me.TextBox4.Focus()
                                Exit Sub
                            End If
                            If ACTIVO = 0 Then
                                Principal.Mensaje("El timbrado ingresado no se encuentra activo. Favor verificar!", WinPopup1)
                                limpiar2()
                                Me.TextBox24.Focus()
                                Exit Sub
                            End If
                        End If
                    End If
                    buscartipo = TextBox3.Tag
                    buscarproveedor = Me.TextBox2.Tag
                    If varcontroltimbrado = 1 Then
                        buscarcompra = Principal.funcion.Validar_Tabla("CODCOMPRA", "COMPRAS", "NUMCOMPRA", Me.TextBox4.Text, Principal.EmpCodigo & " AND CODCOMPROBANTE = " & buscartipo & " AND CODPROVEEDOR = " & buscarproveedor & " AND NROTIMBRADO = " & Val(Me.TextBox24.Text) & "")
                    Else
                        buscarcompra = Principal.funcion.Validar_Tabla("CODCOMPRA", "COMPRAS", "NUMCOMPRA", Me.TextBox4.Text, Principal.EmpCodigo & " AND CODCOMPROBANTE = " & buscartipo & " AND CODPROVEEDOR = " & buscarproveedor & "")
                    End If

                    If buscarcompra = 0 Then
                        ''INSERTAR
                        Principal.Mensaje("Codigo nuevo", WinPopup1)
                    Else
                        If (cmdGrabar.Text = "&Grabar") Then
                            TextBox1.Text = buscarcompra
                            If cmdGrabar.Enabled = True Then
                                Principal.Mensaje("Comprobante ya Existe..!!!", WinPopup1)
                                TextBox4.Focus()
                            Else
                                HabilitarBotones()
                                HabilitarShow()
                                AsignarDataBindsBuscar(TextBox1.Text)
                                CargarDatos = True
                            End If
                        End If
                    End If
                Else
                    Principal.Mensaje("Ingrese número de comprobante..!", WinPopup1)
                End If
            End If
        Else
            If TextBox4.Text.Length > 0 Then
                If TextBox3.Text.Length = 0 Then
                    Principal.Mensaje("Ingrese el Tipo de comprobante", WinPopup1)
                    TextBox3.Focus()
                    Exit Sub
                End If
                buscartipo = TextBox3.Tag
                TextBox4.Text = TextBox4.Text.ToUpper
                Dim buscarcompra1 As Long
                buscarcompra1 = Principal.funcion.Validar_Tabla("CODCOMPRA", "COMPRAS", "NUMCOMPRA", Me.TextBox4.Text, Principal.EmpCodigo & " AND CODCOMPROBANTE = " & buscartipo & " ")
                TextBox1.Text = buscarcompra1
                If buscarcompra1 = 0 Then
                    Principal.Mensaje("Comprobante no Existe!!!", WinPopup1)
                Else
                    HabilitarBotones()
                    AsignarDataBindsBuscar(TextBox1.Text)
                    CargarDatos = True
                End If
            End If
        End If
    End Sub

    Private Sub TextBox6_Validated(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox6.Validated


        Principal.Mensaje(Principal.funcion.validacion_codigo_tabla_dependiente(cmdGrabar, TextBox6, Label21, _
                                "CODMONEDA", "MONEDA", "DESMONEDA", "NUMMONEDA", Principal.EmpCodigo), WinPopup1)
        If TextBox6.Text = "" Then
            Call MonedaPredeterminada()
        Else
            Call DecimalCotizacion()
            Call decimalmoneda()
            Call MonedaCotizacion()
            Call PorcentajePredeterminado()
            If Principal.funcion.Validar_Tabla("EXENTO", "PROVEEDOR", "NUMPROVEEDOR", Me.TextBox2.Text, Principal.EmpCodigo) = 0 Then
                Call VerificaRetencion()
            Else
                Me.TxtMoneda32.Text = 0 'iva10
                Me.TxtMoneda33.Text = 0 'iva5
            End If
        End If

    End Sub

    Private Sub TextBox7_Validated(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox7.Validated
        If TextBox7.Text.Trim.Length > 0 Then
            Dim valR As Boolean = True
            valR = Principal.funcion.Validar_Tabla_cod_string("NUMRESPONSABLE", "RESPONSABLE", " NUMRESPONSABLE", TextBox7.Text, Principal.EmpCodigo)
            If valR = True Then
                Me.Label29.Text = Principal.funcion.Descripcion_Tabla("DESRESPONSABLE", "RESPONSABLE", "NUMRESPONSABLE", Me.TextBox7.Text, Principal.EmpCodigo)
            Else
                Principal.Mensaje("Codigo no existe", WinPopup1)
                Me.TextBox7.Text = ""
                Me.Label29.Text = ""
                TextBox7.Focus()
            End If
        End If
    End Sub

    Private Sub TextBox9_Validated(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox9.Validated

        If TextBox9.Text <> "" Then
            Dim Buscmesa As Long = Principal.funcion.Validar_Tabla("CODPRODUCTO", "PRODUCTOS", "CODIGOBARRA", Me.TextBox9.Text, Principal.EmpCodigo & " AND PRODUCTOACTIVO = 1 ")
            If Buscmesa <> 0 Then 'si existe el producto. SI NO EXISTE BUSCMESA=0
                Dim cantA, i As Integer
                Dim dtProducto As DataTable
                Dim ultimoCosto, precioTotal As Decimal

                If EstadoDetalle = 0 Then
                    Dim cantidadPorefecto As Decimal = 1
                    TxtMoneda3.Text = cantidadPorefecto
                    TxtMoneda3.TextoSQL(TxtMoneda3.Text)
                End If

                cantA = detCompra.Rows.Count
                For i = 1 To cantA
                    If detCompra.Rows(i - 1).Item("codigo") = Me.TextBox9.Text And EstadoDetalle = 0 Then
                        Principal.Mensaje("Este producto ya fue ingresado", WinPopup1)
                    End If
                Next
                dtProducto = New DataTable
                TextBox9.Tag = Buscmesa
                dtProducto.Rows.Clear()
                dtProducto = sentCompras.Productos_Datos(Buscmesa, Principal.EmpCodigo)
                LimpiarDatabindsMoneda()
                LimpiarDatabinds()
                activotxt.DataBindings.Clear()
                Me.TextBox10.DataBindings.Add(New Binding("Text", dtProducto, "DESPRODUCTO"))
                Me.TextBox10.DataBindings.Add(New Binding("Tag", dtProducto, "CODMONEDA"))
                DecimalCotizacionProducto()  'llamo por ahora
                TxtMoneda4.DataBindings.Add(New Binding("Text", dtProducto, "ULTIMOCOSTO"))
                Me.TxtMoneda25.DataBindings.Add(New Binding("Text", dtProducto, "COSTOPP"))
                Me.TxtMoneda27.DataBindings.Add(New Binding("Text", dtProducto, "STOCKACTUAL"))
                Me.TxtMoneda28.DataBindings.Add(New Binding("Text", dtProducto, "COSTOPP")) 'PRECIO MONEDA PRINCIPAL
                Me.TxtMoneda17.DataBindings.Add(New Binding("Text", dtProducto, "PORCENTAJEIVA"))
                Me.TxtMoneda20.DataBindings.Add(New Binding("Text", dtProducto, "COHEFICIENTEIVA"))
                Me.TextBox19.DataBindings.Add(New Binding("Tag", dtProducto, "PRODUCTOACTIVO"))
                Me.CodigoLinea.DataBindings.Add(New Binding("Text", dtProducto, "CODLINEA"))
                LimpiarDatabindsMoneda()
                LimpiarDatabinds()
                TxtMoneda17.TextoSQL(Me.TxtMoneda17.Text)
                TxtMoneda20.TextoSQL(Me.TxtMoneda20.Text)
                CotizacionMonedaProducto()
                TxtMoneda28.TextoSQL(Me.TxtMoneda28.Text)
                If Me.TextBox19.Tag = 0 Then
                    Principal.Mensaje("Este producto ya está INACTIVO...", WinPopup1)
                    Me.TextBox9.Text = ""
                    Me.TextBox9.Focus()
                    Exit Sub
                End If
                codmoneda = Me.TextBox6.Tag
                If Me.TextBox10.Tag <> Me.TextBox6.Tag Then
                    Dim old_ultimocoso, old_costopp, cot_prod, cot_suc As Decimal
                    old_ultimocoso = TxtMoneda4.Text
                    old_costopp = TxtMoneda25.Text
                    cot_prod = TxtMoneda15.Text
                    cot_suc = TxtMoneda1.Text
                    ultimoCosto = 0
                    Dim costoppCalculado As Decimal
                    costoppCalculado = 0
                    ultimoCosto = old_ultimocoso * cot_prod
                    costoppCalculado = old_costopp * cot_prod
                    ultimoCosto = ultimoCosto / cot_suc
                    costoppCalculado = costoppCalculado / cot_suc
                    ultimoC = ultimoCosto
                    costoppUltimo = costoppCalculado
                    TxtMoneda4.Text = ultimoCosto
                    TxtMoneda4.TextoSQL(TxtMoneda4.Text)

                    TxtMoneda25.Text = costoppCalculado
                    TxtMoneda25.TextoSQL(TxtMoneda25.Text)

                End If

                Dim ultimoCostoSinIVA As Decimal
                ultimoCostoSinIVA = TxtMoneda4.Text
                Dim ultimoPorcentajeIVA As Decimal
                ultimoPorcentajeIVA = TxtMoneda17.Text
                If candecimales > 0 Then
                    precioTotal = ultimoCostoSinIVA + Decimal.Round(ultimoCostoSinIVA * ultimoPorcentajeIVA / 100, 5)
                Else
                    precioTotal = ultimoCostoSinIVA + Decimal.Round(ultimoCostoSinIVA * ultimoPorcentajeIVA / 100, candecimales)
                End If

                TxtMoneda4.TextoSQL(precioTotal)

                If Me.cmdGrabar.Enabled = True And TxtMoneda3.Text <> "" Then
                    Dim cant As Decimal = TxtMoneda3.Text
                    Dim precioPorCantidad As Decimal = TxtMoneda4.Text
                    If CDbl(TxtMoneda17.Text) = 0 Then
                        TxtMoneda5.TextoSQL(Decimal.Round(cant * precioPorCantidad, candecimales))
                        TxtMoneda6.Text = 0
                    Else
                        TxtMoneda5.Text = 0
                        TxtMoneda6.TextoSQL(Decimal.Round(cant * precioPorCantidad, candecimales))
                    End If
                End If
                If TextBox35.Text = "" Then
                    TextBox35.Text = TextBox8.Text
                    TextBox35.Tag = TextBox8.Tag
                End If
            Else
                agregarNuevoDetalle()
                Principal.Mensaje("El codigo de producto no existe", WinPopup1)
                TextBox9.Focus()
            End If
        Else
            agregarNuevoDetalle()
            TextBox11.Focus()
        End If
    End Sub

    Private Sub TextBox11_Validated(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox11.Validated
        Principal.Mensaje(Principal.funcion.validacion_codigo_tabla_dependiente(cmdGrabar, TextBox11, Label35, _
                        "CODTIPOGASTODET", "TIPOGASTODET", "DESTIPOGASTODET", "NUMTIPOGASTODET", Principal.EmpCodigo), WinPopup1)
    End Sub

    Private Sub TextBox12_Validated(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox12.Validated
        Principal.Mensaje(Principal.funcion.validacion_codigo_tabla_dependiente(cmdGrabar, TextBox12, Label32, _
                "CODCENTRO", "CENTROCOSTO", "DESCENTRO", "NUMCENTRO", Principal.EmpCodigo), WinPopup1)
    End Sub

    Private Sub TextBox14_Validated(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox14.Validated
        Dim lfe As New Label
        Principal.Mensaje(Principal.funcion.validacion_codigo_tabla_dependiente(cmdAceptarOrden, TextBox14, lfe, _
                      "CODCOMPROBANTE", "TIPOCOMPROBANTE", "DESCOMPROBANTE", "NUMTIPOCOMPRO", Principal.EmpCodigo), WinPopup1)
    End Sub

    Private Sub TextBox15_Validated(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox15.Validated
        Dim lfe As New Label
        Principal.Mensaje(Principal.funcion.validacion_codigo_tabla_dependiente(cmdAceptarOrden, TextBox15, lfe, _
                     "CODORDENCOMPRA", "ORDENCOMPRA WHERE CODPROVEEDOR = " & Val(Me.TextBox2.Tag) & " AND CODCOMPROBANTE = " & Val(Me.TextBox14.Tag) & " AND NUMORDENCOMPRA = " & Val(TextBox15.Text) & " AND CODEMPRESA = " & Principal.EmpCodigo & " --", "FECHAORDEN", "NUMORDENCOMPRA", Principal.EmpCodigo), WinPopup1)
    End Sub

    Private Sub TextBox16_Validated(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox16.Validated
        Principal.Mensaje(Principal.funcion.validacion_codigo_tabla_dependiente(cmdAceptarGasto, TextBox16, Label41, _
              "CODGASTO", "GASTOCOMPRA", "DESGASTO", "NUMGASTO", Principal.EmpCodigo), WinPopup1)

    End Sub

    Private Sub TextBox17_Validated(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox17.Validated

        Principal.Mensaje(Principal.funcion.validacion_codigo_tabla_dependiente(cmdAceptarGasto, TextBox17, Label45, _
                        "CODMONEDA", "MONEDA", "DESMONEDA", "NUMMONEDA", Principal.EmpCodigo), WinPopup1)
        If TextBox17.Text = "" Then
            Call MonedaPredeterminadaGasto()
        Else
            Call DecimalCotizacion()
            Call decimalMonedaGasto()
            Call MonedaCotizacionGasto()
        End If

    End Sub

    Private Sub TextBox18_Validated(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox18.Validated
        Principal.Mensaje(Principal.funcion.validacion_codigo_tabla_dependiente(cmdAceptarPorcentaje, TextBox18, Label48, _
                       "CODTIPOCLIENTE", "TIPOCLIENTE", "DESTIPOCLIENTE", "NUMTIPOCLIENTE", Principal.EmpCodigo), WinPopup1)
    End Sub


    Private Sub txtmoneda4_Validated(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtMoneda4.Validated
        If TxtMoneda3.Text.Length = 0 Then
            TxtMoneda3.Text = 0
        End If

        If TxtMoneda4.Text.Length = 0 Then
            TxtMoneda4.Text = 0
        End If
        Dim cantidad As Decimal = TxtMoneda3.Text
        Dim precio As Decimal = TxtMoneda4.Text
        If CDbl(TxtMoneda17.Text) = 0 Then
            TxtMoneda5.TextoSQL(Decimal.Round(cantidad * precio, candecimales))
            TxtMoneda6.Text = 0
        Else
            TxtMoneda5.Text = 0
            TxtMoneda6.TextoSQL(Decimal.Round(cantidad * precio, candecimales))
        End If
    End Sub

    Private Sub txtmoneda10_Validated(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtMoneda10.Validated
        MakeTotales()
    End Sub

    Private Sub TxtMoneda11_Validated(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtMoneda11.Validated
        Dim iva As Decimal = TxtMoneda10.Text
        Dim exe As Decimal = TxtMoneda7.Text
        Dim grav10 As Decimal = TxtMoneda8.Text
        Dim grav5 As Decimal = TxtMoneda11.Text
        TxtMoneda12.TextoText(Decimal.Subtract(Decimal.Add(Decimal.Add(exe, grav10), grav5), iva))
    End Sub

End Class
End Namespace

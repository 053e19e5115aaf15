Imports Funcion.Funcion
Imports System.Data.SqlClient
Imports BD.BD
Imports SentComprasImportaciones.sentComprasImportaciones
Imports System.Math
Imports System.Type
Imports System.Data.OleDb
Imports SentVentas.sentVentas
Imports SentCompras.sentCompras
Imports BtnAceptarCtaCte
Imports SentClientes.sentClientes

Namespace Stock
Partial Public Class VentasMayoristas
    Inherits Form

    Private Sub TxtMoneda3_Validated(sender As Object, e As EventArgs) Handles TxtMoneda3.Validated
        Dim Existencia, cantidadingresada, PrecioNeto, CantidadCentimetrosIngreso, PesoEnvase, CantidadDetalle As Decimal
        Dim i As Integer
        Dim descripcion As String
        Dim CodFamilia As Long
        Dim CodFamilia71 As Long
        Dim NumSucursal, NumSucursal9 As String
        Dim BanProductoPeso As Integer

        'PASO LA DESCRIPCION DEL PRODUCTO A CLAVE(DESCRIPCION)
        descripcion = funcion.Descripcion_Tabla("DESPRODUCTO", "PRODUCTOS", "CODPRODUCTO", TextBox9.Tag, EmpCodigo)

        Dim BoolPesable As Long
        BoolPesable = sentFuncion.Validar_Tabla("ISNULL(TDJREGALO,0) ", "PRODUCTOS", "CODPRODUCTO", TextBox9.Tag, EmpCodigo)
        'PREGUNTO SI EL PRODUCTO ACEPTA DECIMALES
        If cmdGrabar.Text = "&Grabar" And TextBox9.Tag > 0 Then
            If funcion.validaCantidad(TextBox9.Tag, TxtMoneda3.Text.Trim, EmpCodigo, Name) Then
                Principal.Mensaje("No se admiten decimales para este producto", WinPopup1)
                TxtMoneda3.TextoSQL(1)
                TxtMoneda3.Focus()
                Exit Sub
            End If
        End If

        If TextBox9.Text.Length = 13 Then BanProductoPeso = Funcion.Validar_Tabla("CODPRODUCTO", "PRODUCTOS", "CODIGOBARRA", TextBox9.Text, EmpCodigo & " AND PESOMAXIMO>0 AND ISNULL(PESABLE,0)=0 AND ISNULL(UNIDAD,0)=0 AND ACTUALIZARSTOCK=1 AND PRODUCTOACTIVO = 1")

        If TxtMoneda3.Text = "" Then TxtMoneda3.TextoSQL(1)
        'PREGUNTO SI EL PRODUCTO ES PESABLE,ANTES DE CALCULAR EL MONTO PARA ESTABLECER SI SE MULTIPLICA POR EL PESO DEL ENVASE..
        If TextBox9.Text.Length = 12 And funcion.Verificar_ValorEntero("PESABLE", "PRODUCTOS", "CODPRODUCTO", Val(TextBox9.Tag), EmpCodigo) = 0 Or banlong12 = 1 Or BanProductoPeso <> 0 Then


            PesoEnvase = funcion.Descripcion_Tabla("''), (PESOMAXIMO", "PRODUCTOS", "CODPRODUCTO", Val(TextBox9.Tag), EmpCodigo)

            If f10 = 0 Then
                TxtMoneda33.TextoSQL(CDec(TxtMoneda3.Text) * PesoEnvase + CDec(TxtMoneda29.Text))
            End If
        Else
            If TxtMoneda33.Text = "" Then TxtMoneda33.TextoSQL(0)
        End If
        If TxtMoneda35.Text = "" Then
            TxtMoneda35.TextoSQL(0)
            TxtMoneda35.Tag = 0
        End If

        If TxtMoneda4.Text = "" Then
            Exit Sub
        End If

        CantidadCentimetrosIngreso = CDec(TxtMoneda35.Text) * CDec(TxtMoneda35.Tag)
        cantidadingresada = TxtMoneda3.Text
        TxtMoneda3.TextoSQL(cantidadingresada)
        For i = 1 To detVentas.Rows.Count

            If EstadoDetalle = 2 And Not i = Linea Then

                If detVentas.Rows(i - 1).Item("CodProducto") = TextBox9.Tag Then
                    CantidadDetalle = CantidadDetalle + CDec(detVentas.Rows(i - 1).Item("Cantidad"))
                End If

            ElseIf EstadoDetalle = 0 Then
                If detVentas.Rows(i - 1).Item("CodProducto") = TextBox9.Tag Then
                    CantidadDetalle = CantidadDetalle + CDec(detVentas.Rows(i - 1).Item("Cantidad"))
                End If
            End If
        Next i
        'Relizo esta FUNCION PARA HACER LA QUERYS UNICA DEL PRODUCTOS A BUSCA EN VES DE EMPRESA
        'EN EL CASO DE VENTAS , ES EN SUCURSAL
        Existencia = sentVentas.ProductoSucursal(TextBox9.Tag, TextBox17.Tag)
        'Busco el CODFAMILIA ene el producto enviado como parametro ,para saber si proviene de una desarme..
        CodFamilia = funcion.Descripcion_Tabla("CODFAMILIA", "PRODUCTOS", "CODPRODUCTO", TextBox9.Tag, EmpCodigo)
        'Busco el CODFAMILIA de la Familia DESARME
        CodFamilia71 = funcion.Descripcion_Tabla("CODFAMILIA", "FAMILIA", "NUMFAMILIA", 71, EmpCodigo)
        'BUSCO EL CODSUCURSALPERTENECE PARA DETERMINAR SI LA SUCURSAL PERTENECE A LA EMPRESA..6 = CASA MATRIZ
        NumSucursal = funcion.Descripcion_Tabla("CODSUCURSALPERTENECE", "SUCURSAL", "NUMSUCURSAL", TextBox17.Text.Trim, EmpCodigo)
        NumSucursal9 = funcion.Descripcion_Tabla("CODSUCURSAL", "SUCURSAL", "NUMSUCURSAL", 6, EmpCodigo)

        If BoolPesable = 0 Then


            'PREGUNTO SI EL PRODUCTO ACTUALIZA STOCK...
            If (NumSucursal <> NumSucursal9 And Not CodFamilia = CodFamilia71) Or (codSucursalPertenece = NumSucursal9 And Not CodFamilia = CodFamilia71) Then
                If funcion.Descripcion_Tabla("ACTUALIZARSTOCK", "PRODUCTOS", "CODPRODUCTO", TextBox9.Tag, EmpCodigo) = 1 Then
                    If Existencia = 0 And Principal.STOCKNEGATIVO = 0 Then
                        Principal.Mensaje("Este producto no tiene existencia en esta Sucursal...Verifique!!!", WinPopup1)
                        TxtMoneda3.Text = ""
                        TextBox9.Tag = 0
                        TextBox9.Focus()
                        CompararEnvases()
                        Exit Sub
                    ElseIf cantidadingresada + CantidadDetalle > Existencia And STOCKNEGATIVO = 0 Then
                        Principal.Mensaje("Este producto no tiene suficiente existencia en esta Sucursal. Solo posee " + Math.Round(Existencia, 2).ToString + "  de este producto!  ", WinPopup1)
                        TxtMoneda3.Text = ""
                        TextBox9.Tag = 0
                        TextBox9.Focus()
                        CompararEnvases()
                        Exit Sub
                    End If
                End If
            End If
        End If
        PrecioNeto = TxtMoneda4.Text  'Precio Neto
        If CantidadCentimetrosIngreso > 0 Then
            cantidadingresada = CantidadCentimetrosIngreso

        End If

        If ClienteExento <> 1 Then
            If TxtMoneda19.Text = 0 Then
                TxtMoneda5.TextoSQL(Math.Round(cantidadingresada * PrecioNeto, CanDecimales))
                TxtMoneda6.Text = 0
            Else
                TxtMoneda5.Text = 0
                TxtMoneda6.TextoSQL(Math.Round(cantidadingresada * PrecioNeto, CanDecimales))
            End If
        Else
            TxtMoneda5.TextoSQL(Math.Round(cantidadingresada * PrecioNeto, CanDecimales))
            TxtMoneda6.Text = 0
        End If

    End Sub

    Private Sub txtmoneda4_Validated(sender As Object, e As EventArgs) Handles TxtMoneda4.Validated

        Dim precio, cantidad, CantidadCentimetrosIngreso As Decimal

        If TxtMoneda3.Text = "" Then Exit Sub

        If TxtMoneda33.Text = "" Then
            TxtMoneda33.TextoSQL(0)
        End If

        If TxtMoneda35.Text = "" Then
            TxtMoneda35.TextoSQL(0)
            TxtMoneda35.Tag = 0
        End If

        If TxtMoneda4.Text = "" Then Exit Sub

        If cmdGrabar.Enabled = False Then Exit Sub

        CantidadCentimetrosIngreso = CDec(TxtMoneda35.Text) * CDec(TxtMoneda35.Tag)
        cantidad = TxtMoneda3.Text

        precio = TxtMoneda4.Text
        If CDec(TxtMoneda4.Text) < 0 Then
            If productoDescuento = False Then
                Principal.Mensaje("Este producto no está configurado como descuento", WinPopup1)
                limpiarDetalle()
                TextBox9.Focus()
                Exit Sub
            Else
                If MsgBox("Para ingresar un Descuento necesita autorización del Administrador", vbOKCancel + vbInformation, "Venta") = vbOK Then
                    Using accesoAdmin As New AccesoAdministrador()
                    accesoAdmin.ShowDialog()
                    If accesoAdmin.NivelDevuelto = 1 Then
                        Principal.Mensaje("Descuento concedido", WinPopup1)
                    Else
                        Principal.Mensaje("Descuento cancelado", WinPopup1)
                        limpiarDetalle()
                        TextBox9.Focus()
                        Exit Sub
                    End If
                    End Using
                Else
                    Principal.Mensaje("Descuento cancelado", WinPopup1)
                    limpiarDetalle()
                    TextBox9.Focus()
                    Exit Sub
                End If
            End If


        Else
            If MODIFICAPRECIO = 2 Then
                If precio < precioventalista Then

                    Principal.Mensaje("El precio ingresado no puede ser menor al precio de lista", WinPopup1)
                    TxtMoneda4.TextoSQL(precioventalista)
                    precio = precioventalista
                    TxtMoneda4.Focus()
                End If
            End If
        End If

        If CantidadCentimetrosIngreso > 0 Then
            cantidad = CantidadCentimetrosIngreso
        End If

        If ClienteExento <> 1 Then
            If TxtMoneda19.Text = 0 Then
                TxtMoneda5.TextoSQL(Math.Round(cantidad * precio, CanDecimales))
                TxtMoneda6.Text = 0
            Else
                TxtMoneda5.Text = 0
                TxtMoneda6.TextoSQL(Math.Round(cantidad * precio, CanDecimales))
            End If
        Else
            TxtMoneda5.TextoSQL(Math.Round(cantidad * precio, CanDecimales))
            TxtMoneda6.Text = 0
        End If

    End Sub

    Private Sub txtmoneda10_Validated(sender As Object, e As EventArgs) Handles TxtMoneda10.Validated

        MakeTotales()
    End Sub

    Private Sub TextBox22_Validated(sender As Object, e As EventArgs) Handles TextBox22.Validated
        If TxtMoneda12.Text = "" Then Exit Sub
        If TextBox22.Text = "" Then Exit Sub

        If Not IsDate(TextBox22.Text) Then
            Principal.Mensaje("Fecha no válida", Nothing)
            TextBox22.Focus()
        Else
            If TextBox22.Text < Fecha1.FechaDate Then
                Principal.Mensaje("La Fecha de Vencimiento debe ser mayor a la Fecha de la Factura", WinPopup1)
                TextBox22.Focus()
            Else
                GeneraCuotas()
            End If
        End If
    End Sub

    Private Sub TextBox25_Validated(sender As Object, e As EventArgs) Handles TextBox25.Validated
        If IsDate(TextBox25.Text) Then
            TextBox25.Text = CDate(TextBox25.Text)

        Else
            Principal.Mensaje("La fecha no es válida", WinPopup1)
            TextBox25.Text = ""
            Exit Sub
        End If
        If TextBox25.Text < Fecha1.FechaDate Then
            Principal.Mensaje("La Fecha de Vencimiento debe ser mayor a la Fecha de la Factura", WinPopup1)
            TextBox25.Focus()
        Else

        End If
    End Sub

    Private Sub TextBox4_Validated(sender As Object, e As EventArgs) Handles TextBox4.Validated

        Dim Resultado As String
        Resultado = sentFuncion.Descripcion_Tabla("ISNULL(CODVENTA,0)", "VENTAS", "CODCOMPROBANTE = " & TextBox3.Tag & " AND ISNULL(NROTIMBRADO,'') = '" & TextBox21.Text.Replace("'", "''") & "' AND NUMVENTA", TextBox4.Text, EmpCodigo)

        If cmdGrabar.Enabled = False Then Exit Sub
        If Not TextBox4.Text = "" Then
            If Not Val(Resultado) = "0" Then
                MsgBox("El rango de comprobante utilizado ya pertenece a una venta", MsgBoxStyle.Information, "Ventas Mayoristas")
                TextBox3.Text = ""
                TextBox4.Text = ""
                TextBox3.Focus()
            End If
        End If
    End Sub

    Private Sub TxtMoneda17_Validated(sender As Object, e As EventArgs) Handles TxtMoneda17.Validated

        Dim precio, descuento, Montodescuento, cantidad As Decimal
        Dim PrecioNeto, iva, porciva As Decimal

        If TxtMoneda17.Text = "" Then TxtMoneda17.TextoSQL(0)
        If cmdGrabar.Enabled = False Then Exit Sub
        If CDec(TxtMoneda17.Text) > PORCIENTODESCUENTO Then
            MsgBox("El Porcentaje de Descuento no puede ser mayor a " & PORCIENTODESCUENTO.ToString & Chr(13) + Chr(10) + "Consulte con el Administrador", MsgBoxStyle.Information, "Venta")
            TxtMoneda17.TextoSQL(PORCIENTODESCUENTO)
            TxtMoneda17.Focus()
        Else
            If CALCDESC = 1 Then
                If IsNumeric(TxtMoneda17.Text) Then
                    If detVentas.Rows.Count = 0 Then Exit Sub
                    For a As Integer = 0 To detVentas.Rows.Count - 1


                        cantidad = detVentas.Rows(a).Item("cantidad")
                        precio = detVentas.Rows(a).Item("precioventabruto")

                        descuento = precio * CDec(TxtMoneda17.Text) / 100
                        descuento = Math.Round(descuento, CanDecimales)
                        Montodescuento = cantidad * precio * CDec(TxtMoneda17.Text) / 100
                        Montodescuento = Math.Round(Montodescuento, CanDecimales)
                        detVentas.Rows(a).Item("PorDesc") = TxtMoneda17.Text
                        detVentas.Rows(a).Item("Descuento") = Montodescuento
                        detVentas.Rows(a).Item("precioventaneto") = precio - descuento
                        PrecioNeto = CDec(detVentas.Rows(a).Item("PrecioVentaBruto")) - Math.Round((CDec(detVentas.Rows(a).Item("PrecioVentaBruto")) * CDec(TxtMoneda17.Text) / 100), CanDecimales)
                        If CDec(detVentas.Rows(a).Item("PorIva")) > 0 Then
                            PrecioNeto = PrecioNeto / (1 + CDec(detVentas.Rows(a).Item("PorIva")) / 100)
                            PrecioNeto = Math.Round(PrecioNeto, CanDecimales)
                            porciva = detVentas.Rows(a).Item("PorIva")
                            iva = (cantidad * PrecioNeto * porciva) / 100
                            detVentas.Rows(a).Item("iva") = iva
                        End If
                        detVentas.Rows(a).Item("PrecioVentaNeto") = PrecioNeto
                    Next
                    MakeTotales()
                End If
            End If
        End If

    End Sub

    Private Sub TextBox8_Validated(sender As Object, e As EventArgs) Handles TextBox8.Validated
        Principal.Mensaje(funcion.validacion_codigo_tabla_dependiente(cmdAceptarPresupuesto, TextBox8, New Label, "CODCOMPROBANTE", "TIPOCOMPROBANTE", "DESCOMPROBANTE", "NUMTIPOCOMPRO", EmpCodigo), WinPopup1)
    End Sub

    Private Sub TextBox5_Validated(sender As Object, e As EventArgs) Handles TextBox5.Validated
        Principal.Mensaje(funcion.validacion_codigo_tabla_dependiente(cmdAceptarPresupuesto, TextBox5, New Label, "CODPRESUPUESTO", "PRESUPUESTOVENTAS WHERE CODCLIENTE = " & Val(TextBox2.Tag) & " AND CODCOMPROBANTE = " & Val(TextBox8.Tag) _
                                                                      & " AND ESTADO = 0 AND NUMPRESUPUESTO = " & Val(TextBox5.Text) & " AND CODEMPRESA = " & EmpCodigo & " --",
                                                                      "FECHAPRESUPUESTO", "NUMORDENCOMPRA", EmpCodigo), WinPopup1)

        If TextBox5.Tag > 0 Then
            If funcion.Validar_Tabla_Sin_Empresa("CODPRESUPUESTO", "VENTASPRESUPUESTO", "CODPRESUPUESTO", Val(TextBox5.Tag)) > 0 Then
                Principal.Mensaje("Este presupuesto pertenece a otra Venta", WinPopup1)
                TextBox5.Tag = 0
                TextBox5.Text = ""
                TextBox5.Focus()
            End If
        End If
    End Sub

    Private Sub TextBox19_Validated(sender As Object, e As EventArgs) Handles TextBox19.Validated
        Principal.Mensaje(funcion.validacion_codigo_tabla_dependiente(cmdAceptarEnvase, TextBox19, Label39, "CODENVASE", "ENVASE", "DESENVASE", "NUMENVASE", EmpCodigo), WinPopup1)

        If TextBox19.Text.Equals("") = False Then
            Dim Peso As Decimal
            Peso = funcion.Descripcion_Tabla("PESO", "ENVASE", "CODENVASE", TextBox19.Tag, EmpCodigo)
            TxtMoneda26.TextoSQL(Peso)
            If TxtMoneda28.Text.Equals("") = False Then
                TxtMoneda28_Validated(sender, e)
            Else
                TxtMoneda28.TextoSQL(1)
                TxtMoneda30.TextoSQL(0)
            End If
            Dim ControlPeso As Byte
            ControlPeso = funcion.Validar_Tabla("CONTROLARPESO", "ENVASE", "CODENVASE", TextBox19.Tag, EmpCodigo)
            Dim controlStock As Byte
            controlStock = funcion.Validar_Tabla("CONTROLARSTOCK", "ENVASE", "CODENVASE", TextBox19.Tag, EmpCodigo)
            If ControlPeso = 0 And controlStock = 0 Then 'Si el Envase controla su Stock o el Peso, pueden modificar su cantidades
                TxtMoneda28.ReadOnly = True
            Else
                TxtMoneda28.ReadOnly = False
            End If

        End If
    End Sub

    Private Sub TxtMoneda28_Validated(sender As Object, e As EventArgs) Handles TxtMoneda28.Validated

        Dim PesoTara, Cantidad, PesoNeto As Decimal

        If Not IsNumeric(TxtMoneda26.Text) Then
            Exit Sub
        End If
        If Not IsNumeric(TxtMoneda28.Text) Then
            Exit Sub
        End If

        PesoTara = CDec(TxtMoneda26.Text)
        Cantidad = CDec(TxtMoneda28.Text)

        PesoNeto = Math.Round(PesoTara * Cantidad, CInt(CANDECIMALESCANTIDAD))

        TxtMoneda30.TextoSQL(PesoNeto)

    End Sub



    Private Sub Panel1_VisibleChanged(sender As Object, e As EventArgs) Handles Panel1.VisibleChanged
        If Panel1.Visible Then MostrarDataGrid()
    End Sub

    Private Sub Panel4_VisibleChanged(sender As Object, e As EventArgs) Handles Panel4.VisibleChanged

        If Panel4.Visible Then
            MostrarDataGridPresupuesto()
        End If
    End Sub

End Class
End Namespace

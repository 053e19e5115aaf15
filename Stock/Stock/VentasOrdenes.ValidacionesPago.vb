Imports System.Drawing.Printing
Imports LaMarvin.Windows.Forms
Imports CrystalDecisions.Shared
Imports CrystalDecisions.CrystalReports.Engine
Namespace Stock
Partial Public Class VentasOrdenes
    Inherits System.Windows.Forms.Form

#Region "Variables"

#End Region
#Region "Controles"
#End Region
#Region "Eventos de los objetos"
#Region "TxtMoneda3"
    Private Sub TxtMoneda3_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtMoneda3.Validated
        Dim plista As Decimal
        Dim pexistencia As Decimal
        Dim cantidad As Decimal

        If TxtMoneda3.Text = "" Then TxtMoneda3.TextoSQL(1)

        If TxtMoneda4.Text = "" Then Exit Sub

        cantidad = CDec(TxtMoneda3.Text)

        TxtMoneda3.TextoSQL(cantidad)

        If cmdGrabar.Enabled Then
            pexistencia = sentVentas.ProductoSucursal(TextBox9.Tag, TextBox17.Tag)

            If pexistencia = 0 And STOCKNEGATIVO = 0 Then
                Mensaje("Este producto no tiene existencia en esta Sucursal...Verifique!!!", WinPopup1)
                TxtMoneda3.Text = ""
                TextBox9.Focus()
                Exit Sub
            End If

            If cantidad > pexistencia And STOCKNEGATIVO = 0 Then
                Mensaje("Este producto no tiene suficiente existencia en esta Sucursal", WinPopup1)
                TxtMoneda3.TextoSQL(pexistencia)
                TextBox9.Focus()

                cantidad = pexistencia
            End If

            plista = CDec(TxtMoneda4.Text)

            '**********************************
            If ClienteExento <> 1 Then 'Total Gravada
                If CDbl(TxtMoneda19.Text) = 0 Then
                    TxtMoneda5.TextoSQL(Math.Round(cantidad * plista, canDecimales))
                    TxtMoneda6.Text = 0
                Else
                    TxtMoneda5.Text = 0
                    TxtMoneda6.TextoSQL(Math.Round(cantidad * plista, canDecimales))
                End If
            Else 'Total Exento
                TxtMoneda5.TextoSQL(Math.Round(cantidad * plista, canDecimales))
                TxtMoneda6.Text = 0
            End If
            '**********************************
        End If

    End Sub
#End Region
#Region "TxtMoneda4"
    Private Sub txtmoneda4_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtMoneda4.Validated
        Dim cantidad As Decimal
        Dim plista As Decimal

        If TxtMoneda3.Text = "" Then Exit Sub
        If TxtMoneda4.Text = "" Then Exit Sub

        If cmdGrabar.Enabled Then
            cantidad = CDec(TxtMoneda3.Text)

            'Si el valor es negativo(condiciones).-
            plista = CDec(TxtMoneda4.Text)

            If CDec(TxtMoneda4.Text) < 0 Then
                'Si no fue configurado como descuento
                If productoDescuento = False Then
                    Mensaje("Este producto no está configurado como descuento", WinPopup1)
                    limpiarDetalle()
                    TextBox9.Focus()

                    Exit Sub
                Else
                    Select Case MsgBox("Para ingresar un Descuento necesita autorización del Administrador", MsgBoxStyle.OkCancel Or MsgBoxStyle.Information, "Venta")
                        Case MsgBoxResult.Ok
                            Using altaAcceso As New AccesoAdministrador
                            altaAcceso.ShowDialog()

                            If altaAcceso.NivelDevuelto = 1 Then
                                Mensaje("Descuento concedido", WinPopup1)
                            Else
                                Mensaje("Descuento cancelado", WinPopup1)
                                limpiarDetalle()
                                TextBox9.Focus()

                                Exit Sub
                            End If
                            End Using
                        Case Else
                            Mensaje("Descuento cancelado", WinPopup1)
                            limpiarDetalle()
                            TextBox9.Focus()

                            Exit Sub
                    End Select

                End If
            Else
                If MODIFICAPRECIO = 2 Then
                    If plista < precioventalista Then
                        Mensaje("El precio ingresado no puede ser menor al precio de lista", WinPopup1)
                        TxtMoneda4.TextoSQL(precioventalista)
                        plista = precioventalista
                        TxtMoneda4.Focus()
                    End If
                End If
            End If

            '****************************************
            If ClienteExento <> 1 Then 'Total Gravada
                If CDbl(TxtMoneda19.Text) = 0 Then
                    TxtMoneda5.TextoSQL(Math.Round(cantidad * plista, canDecimales))
                    TxtMoneda6.Text = 0
                    TxtMoneda5.ReadOnly = False
                    TxtMoneda6.ReadOnly = True
                Else
                    TxtMoneda5.Text = 0
                    TxtMoneda6.TextoSQL(Math.Round(cantidad * plista, canDecimales))
                    TxtMoneda5.ReadOnly = True
                    TxtMoneda6.ReadOnly = False
                End If
            Else 'Total exento
                TxtMoneda5.TextoSQL(Math.Round(cantidad * plista, canDecimales))
                TxtMoneda6.Text = 0
                TxtMoneda5.ReadOnly = False
                TxtMoneda6.ReadOnly = True
            End If
            '*****************************************
        End If
    End Sub
#End Region
#Region "TxtMoneda10"
    Private Sub txtmoneda10_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtMoneda10.Validated
        MakeTotales()
    End Sub
#End Region
#Region "TextBox22"
    Private Sub TextBox22_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox22.Validated

        If TxtMoneda12.Text = "" Then Exit Sub
        If TextBox22.Text = "" Then Exit Sub
        If Not IsDate(TextBox22.Text) Then
            Mensaje("Fecha no válida")
            TextBox22.Focus()

            Exit Sub
        End If
        If CDate(TextBox22.Text) < Fecha1.FechaDate Then
            Mensaje("La Fecha de Vencimiento debe ser mayor a la Fecha de la Factura", WinPopup1)
            TextBox22.Focus()

            Exit Sub
        End If

        GeneraCuotas()
    End Sub
#End Region
#Region "TextBox25"
    Private Sub TextBox25_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox25.Validated
        If IsDate(TextBox25.Text) Then
            TextBox25.Text = CDate(TextBox25.Text)
        Else
            Mensaje("La fecha no es válida", WinPopup1)
            TextBox25.Text = ""
            Exit Sub
        End If
        If CDate(TextBox25.Text) < Fecha1.FechaDate Then
            Mensaje("La Fecha de Vencimiento debe ser mayor a la Fecha de la Factura", WinPopup1)
            TextBox25.Text = ""
            TextBox25.Focus()
            Exit Sub
        End If

    End Sub
#End Region
#Region "TextBox4"
    Private Sub TextBox4_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox4.Validated
        If cmdGrabar.Enabled Then
            If TextBox4.Text <> "" Then
                If funcion.Validar_Tabla("CODVENTA", "VENTAS", "NUMVENTA", TextBox4.Text, EmpCodigo & " AND CODCOMPROBANTE = " & TextBox3.Tag & " ") > 0 Then
                    Mensaje("Número de Comprobante ya Existe.!!!", WinPopup1)
                    TextBox4.Text = ""
                    TextBox4.Focus()
                End If
            End If
        End If
    End Sub
#End Region
#Region "TxtMoneda17"
    Private Sub TxtMoneda17_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtMoneda17.Validated

        If TxtMoneda17.Text = "" Then TxtMoneda17.TextoSQL(0)
        If Not cmdGrabar.Enabled Then Exit Sub

        Dim cantidad As Decimal
        Dim tprecio As Decimal
        Dim pordest As Decimal
        Dim importedesc As Decimal
        Dim importeIva As Decimal
        Dim i As Integer

        If CDec(TxtMoneda17.Text) > PORCIENTODESCUENTO Then
            MsgBox("El Porcentaje de Descuento no puede ser mayor a " & PORCIENTODESCUENTO.ToString & vbCrLf & "Consulte con el Administrador", MsgBoxStyle.Information, "Venta")
            TxtMoneda17.TextoSQL(PORCIENTODESCUENTO)
            TxtMoneda17.Focus()

            Exit Sub
        End If

        If CDbl(CALCDESC) <> 1 Then Exit Sub 'No calcular

        If Not IsNumeric(TxtMoneda17.Text) Then Exit Sub 'No es valido el valor ingresado
        If detVentas.Rows.Count = 0 Then Exit Sub

        Dim impIva As Decimal
        For i = 0 To detVentas.Rows.Count - 1
            cantidad = CDec(detVentas.Rows(i).Item("cantidad"))

            tprecio = CDec(detVentas.Rows(i).Item("precioventabruto"))
            pordest = tprecio * CDec(TxtMoneda17.Text) / 100
            pordest = Math.Round(pordest, canDecimales)

            importedesc = cantidad * tprecio * CDec(TxtMoneda17.Text) / 100
            importedesc = Math.Round(importedesc, canDecimales)

            detVentas.Rows(i).Item("PorDesc") = TxtMoneda17.Text
            detVentas.Rows(i).Item("Descuento") = importedesc
            detVentas.Rows(i).Item("precioventaneto") = (tprecio - pordest) 'Precio Neto

            impIva = CDec(detVentas.Rows(i).Item("PrecioVentaBruto")) - Math.Round(CDec(detVentas.Rows(i).Item("PrecioVentaBruto")) * CDec(TxtMoneda17.Text) / 100, canDecimales)
            If CDec(detVentas.Rows(i).Item("PorIva")) > 0 Then
                impIva = Math.Round(impIva / (1 + CDec(detVentas.Rows(i).Item("PorIva")) / 100), canDecimales)
                importeIva = cantidad * impIva * CDec(detVentas.Rows(i).Item("poriva")) / 100

                detVentas.Rows(i).Item("iva") = importeIva
            End If

            detVentas.Rows(i).Item("PrecioVentaNeto") = impIva

        Next

        MakeTotales()

    End Sub
#End Region
#Region "TextBox8"
    Private Sub TextBox8_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox8.Validated
        Dim lcodigoid As New Label
        Mensaje(funcion.validacion_codigo_tabla_dependiente(cmdAceptarPresupuesto, TextBox8, lcodigoid, "CODCOMPROBANTE", "TIPOCOMPROBANTE", "DESCOMPROBANTE", "NUMTIPOCOMPRO", EmpCodigo), WinPopup1)
    End Sub
#End Region
#Region "TextBox5"
    Private Sub TextBox5_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox5.Validated
        Dim lcodigoid As New Label
        Mensaje(funcion.validacion_codigo_tabla_dependiente(Me.cmdAceptarPresupuesto, Me.TextBox5, lcodigoid, "CODEXPEDICION", "EXPEDICION WHERE CODCLIENTE = " & Val(Me.TextBox2.Tag) & " AND " & "CODCOMPROBANTE = " & Val(Me.TextBox8.Tag) & " AND ESTADO = 0 AND NUMEXPEDICION = " & Val(Me.TextBox5.Text) & " AND CODEMPRESA = " & EmpCodigo & " --", "FECHAEXPEDICION", "NUMORDENCOMPRA", EmpCodigo), WinPopup1)

        If Me.TextBox5.Tag > 0 Then
            If funcion.Validar_Tabla_Sin_Empresa("CODEXPEDICION", "VENTASEXPEDICION", "CODEXPEDICION", Me.TextBox5.Tag) > 0 Then
                Mensaje("Esta Orden o Vale pertenece a otra Venta", WinPopup1)
                Me.TextBox5.Tag = 0
                Me.TextBox5.Text = ""
                Me.TextBox5.Focus()
            End If
        End If

    End Sub
#End Region
#End Region

    Private Sub Panel1_VisibleChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Panel1.VisibleChanged
        If Panel1.Visible Then MostrarDataGrid()
    End Sub

    Private Sub Panel4_VisibleChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Panel4.VisibleChanged
        If Panel4.Visible Then MostrarDataGridPresupuesto()

    End Sub


End Class
End Namespace

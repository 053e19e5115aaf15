Imports CrystalDecisions.CrystalReports.Engine
Imports CrystalDecisions.Shared

Namespace Stock
Partial Public Class VentasSalonMayoristas
    Inherits System.Windows.Forms.Form



    Private Sub calcularTotalEnvase()
        Dim Subtotal_9 As Decimal
        Dim i As Integer


        For i = 0 To dtEnvase.Rows.Count - 1
            If EstadoDetalle = 2 Then
                If dtEnvase.Rows(i).Item("Lin") = Linea And dtEnvase.Rows(i).Item("CodProducto") = TextBox13.Tag Then
                    Subtotal_9 = Subtotal_9 + dtEnvase.Rows(i).Item("SubTotal")
                End If
            Else
                If dtEnvase.Rows(i).Item("Lin") = detVentas.Rows.Count + 1 And dtEnvase.Rows(i).Item("CodProducto") = TextBox13.Tag Then
                    Subtotal_9 = Subtotal_9 + dtEnvase.Rows(i).Item("SubTotal")
                End If
            End If
        Next
        TxtMoneda29.TextoSQL(Subtotal_9)


    End Sub

    Private Sub cmdAceptarEnvase_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdAceptarEnvase.Click
        If TextBox1.Text.Equals("") Then
            GoTo Siguiente0
        Else
            Exit Sub
        End If
Siguiente0:
        ' variables para el control del margen de peso control1 del peso total el control2 del peso promedio
        Dim pesoTotal0, peso_9, pesoNeto, pesoMinimo, pesoMaximo, pesoPromedio, Control_1, Control_2 As Decimal

        'verificar el margen del peso

        Try
            pesoTotal0 = TxtMoneda33.Text
            peso_9 = TxtMoneda29.Text
            pesoNeto = pesoTotal0 - peso_9

            pesoMinimo = funcion.Descripcion_Tabla("''), (PESOMINIMO", "PRODUCTOS", "CODPRODUCTO", Val(TextBox9.Tag), EmpCodigo)
            pesoMaximo = funcion.Descripcion_Tabla("''), (PESOMAXIMO", "PRODUCTOS", "CODPRODUCTO", Val(TextBox9.Tag), EmpCodigo)
            ' para tomar en cuenta si se manejan cantdad en kilos y en envases
            Dim i As Integer
            For i = 0 To dtEnvase.DefaultView.Count - 1
                If CInt(dtEnvase.DefaultView(i).Item("ControlarPeso")) = 1 Then
                    Control_1 = Control_1 + dtEnvase.DefaultView(i).Item("Cantidad")
                End If
            Next

            TxtMoneda3.TextoSQL(pesoNeto)
            TxtMoneda35.TextoSQL(pesoMinimo)
            If pesoMinimo > 0 Then
                If Control_1 = 0 Then
                    Control_1 = 1
                End If
            End If
            TxtMoneda35.Tag = Control_1
            TxtMoneda3_Validated(sender, e)
            If TxtMoneda3.Text.Equals("") Then
                cmdCancelarEnvase_Click(Nothing, Nothing)
                Exit Sub
            End If

            If Control_1 = 0 Then
                Control_2 = 0
            Else
                Control_2 = CDec(TxtMoneda3.Text) / Control_1
            End If
            If pesoMinimo > 0 Or pesoMaximo > 0 Then
                If Control_2 >= pesoMinimo And (pesoMaximo = 0 Or Control_2 <= pesoMaximo) Then
                Else
                    MsgBox("El peso promedio no está dentro del márgen especificado", MsgBoxStyle.Critical, "Ventas")
                    TextBox19.Focus()
                    Exit Sub
                End If
            End If

        Catch ex As Exception

        End Try


        Panel3.Visible = False
        HabilitarPaneles()

        If MODIFICAPRECIO = 0 Then
            If Not IsNumeric(TxtMoneda4.Text) Then
                Call Principal.Mensaje("Producto no tiene precio", WinPopup1)
                TextBox9.Focus()

            Else
                If Not CDec(TxtMoneda4.Text) > 0 Then

                    Call Principal.Mensaje("Producto no tiene precio", WinPopup1)
                    TextBox9.Focus()
                Else
                    agregarDetalle()
                    TextBox9.Focus()
                End If
            End If
        Else

            If Not IsNumeric(TxtMoneda4.Text) Then
                TxtMoneda4.Focus()

            Else
                If Not CDec(TxtMoneda4.Text) > 0 Then
                    TxtMoneda4.Focus()
                Else
                    agregarDetalle()
                    TextBox9.Focus()
                End If
            End If
        End If

    End Sub

    Private Sub cmdCancelarEnvase_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCancelarEnvase.Click
        Panel3.Visible = False
        HabilitarPaneles()
        If EstadoDetalle = 0 Then
            dtEnvase.DefaultView.RowFilter = "Lin = " & detVentas.Rows.Count + 1 & " and CodProducto = " & TextBox13.Tag
            For i As Integer = 0 To dtEnvase.DefaultView.Count - 1
                dtEnvase.DefaultView.Delete(0)
            Next
            ResumenEnvase()
        End If
        limpiarDetalle()
        TextBox9.Focus()
    End Sub

    Private Sub VolcarEnvase2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles VolcarEnvase2.Click
        If TextBox1.Text = "" Then
            AgregarEnvase()
        End If
    End Sub

    Private Sub BorrarEnvase2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BorrarEnvase2.Click
        If TextBox1.Text = "" Then
            EliminarEnvase()
        End If
    End Sub

    Private Sub TextBox13_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox13.TextChanged
        MostrarDatagridEnvase()
    End Sub

    Private Sub dgEnvase_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles dgEnvase.MouseUp
        Try
            Linea_9 = dgEnvase.CurrentCell.RowNumber
            dgEnvase.Select(Linea_9)
            CargarLineaEnvase()
        Catch ex As Exception
        Finally

        End Try
    End Sub

    Private Sub CodigoBarra()
        Dim CodigoBarraLeido As String
        CodigoBarraLeido = TextBox9.Text
        Dim CodigoOriginal_9 As String
        Dim Lenpeso1 As String
        Dim dePeso As String

        CodigoOriginal_9 = CodigoBarraLeido.Substring(1, 6)
        Lenpeso1 = CodigoBarraLeido.Substring(7, 3)
        dePeso = CodigoBarraLeido.Substring(10, 2) + "0"
        Dim Peso_9 As Decimal
        Peso_9 = (Lenpeso1) + "," + (dePeso)
        TextBox9.Text = funcion.Descripcion_Tabla("CODIGOBARRA", "PRODUCTOS", "CODIGOORIGINAL", CodigoOriginal_9, EmpCodigo)
        TextBox9_Validated(Nothing, Nothing)
        If TextBox9.Text.Equals("") Then
            limpiarDetalle()
            TextBox9.Focus()
        Else
            If TextBox9.Text.Substring(0, 1).Equals("A") Then
                TxtMoneda33.TextoSQL(Peso_9)
                MostrarEnvase()
            Else
                If EstadoDetalle = 2 Then
                    dtEnvase.DefaultView.RowFilter = "Lin = " & Linea & " and CodProducto = " & TextBox9.Tag
                Else
                    dtEnvase.DefaultView.RowFilter = "Lin = " & detVentas.Rows.Count + 1 & " and CodProducto = " & TextBox9.Tag
                End If
                TxtMoneda33.TextoSQL(0)
                TxtMoneda3.TextoSQL(Peso_9)
                TxtMoneda3_Validated(Nothing, Nothing)
                If TxtMoneda3.Text.Equals("") Then
                    limpiarDetalle()
                    TextBox9.Focus()
                Else
                    Dim pesoMinimo, pesoMaximo, Peso_Cod As Decimal
                    Try
                        pesoMinimo = funcion.Descripcion_Tabla("''), (PESOMINIMO", "PRODUCTOS", "CODPRODUCTO", Val(TextBox9.Tag), EmpCodigo)
                        pesoMaximo = funcion.Descripcion_Tabla("''), (PESOMAXIMO", "PRODUCTOS", "CODPRODUCTO", Val(TextBox9.Tag), EmpCodigo)
                        Peso_Cod = TxtMoneda3.Text
                        If pesoMinimo > 0 Or pesoMaximo > 0 Then
                            If Peso_Cod >= pesoMinimo And (pesoMaximo = 0 Or Peso_Cod <= pesoMaximo) Then
                            Else
                                MsgBox("El peso promedio no está dentro del márgen especificado", MsgBoxStyle.Critical, "Ventas")
                                limpiarDetalle()
                                TextBox9.Focus()
                                Exit Sub
                            End If
                        End If
                    Catch ex As Exception

                    End Try
                    If MODIFICAPRECIO = 0 Then
                        If Not IsNumeric(TxtMoneda4.Text) Then
                            Call Principal.Mensaje("Producto no tiene precio", WinPopup1)
                            TextBox9.Focus()

                        Else
                            If Not CDec(TxtMoneda4.Text) > 0 Then
                                Call Principal.Mensaje("Producto no tiene precio", WinPopup1)
                                TextBox9.Focus()
                            Else
                                agregarDetalle()
                                TextBox9.Focus()
                            End If
                        End If
                    Else
                        If Not IsNumeric(TxtMoneda4.Text) Then
                            TxtMoneda4.Focus()

                        Else
                            If Not CDec(TxtMoneda4.Text) > 0 Then
                                TxtMoneda4.Focus()
                            Else
                                agregarDetalle()
                                TextBox9.Focus()
                            End If
                        End If
                    End If
                End If
            End If
        End If
    End Sub

    Private Sub Imprimir()
        If nomImpresora = "" Then
            Call Principal.Mensaje("Comprobante no impreso", WinPopup1)
            Exit Sub
        End If
        If TextBox3.Tag = RANGOTICKET Then
            reporte = New Reportes.impBoletaVenta
            reporte.SetDataSource(informe.ImpBoletaVenta(TextBox1.Text, canDecimales, Label63.Text, True))
        Else
            reporte = New Reportes.impFacturaMayorista
            reporte.SetDataSource(informe.ImpFacturaVentaMayorista(TextBox1.Text, canDecimales, Label63.Text, True, TxtMoneda34.Text, TxtMoneda39.Text, codSucursalPertenece, IpMaquina))
        End If
        reporte.PrintOptions.PrinterName = nomImpresora
        Call Principal.Mensaje("Imprimiendo comprobante", WinPopup1)

        If predeterminado = 0 Then
            Dim mm As New PageMargins(l, t, r, b)
            reporte.PrintOptions.ApplyPageMargins(mm)
        End If
        reporte.PrintToPrinter(1, False, 0, 0)
        reporte.Close()
        reporte.Dispose()
    End Sub

    Private Sub Timer1_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer1.Tick
        Me.Text = "Ventas Salón - " & Now
    End Sub

    Private Sub TextBox3_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox3.TextChanged

    End Sub


End Class
End Namespace

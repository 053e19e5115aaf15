Namespace Stock
Partial Public Class VentasMayoristas
    Inherits System.Windows.Forms.Form

    Private Sub cmdAceptarEnvase_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdAceptarEnvase.Click
        Dim cantidad As Decimal = 0
        If TextBox1.Text.Equals("") Then

            Dim ordenar As Integer = 0
            If TextBox9.Text.Length = 13 Then
                ordenar = funcion.Validar_Tabla("CODPRODUCTO", "PRODUCTOS", "CODIGOBARRA", TextBox9.Text, EmpCodigo & " AND PESOMAXIMO>0 AND ISNULL(PESABLE,0)=0 AND ISNULL(UNIDAD,0)=0 AND ACTUALIZARSTOCK=1 AND PRODUCTOACTIVO = 1")
            End If

            If (TextBox9.Text.Length <> 12 And ordenar = 0 And banlong12 = 0) Or (TextBox9.Text.Length = 12 And funcion.Verificar_ValorEntero("PESABLE", "PRODUCTOS", "CODPRODUCTO", Val(TextBox6.Tag), EmpCodigo) = 1) Then
                Dim peso, pesoenvase, pesoneto, pesopromedio, pesoMin, pesoMax As Decimal
                Dim i As Integer
                Try
                    peso = CType(TxtMoneda33.Text, Decimal)
                    pesoenvase = CType(TxtMoneda29.Text, Decimal)
                    pesoneto = peso - pesoenvase
                    pesoMin = funcion.Descripcion_Tabla("''), (PESOMINIMO", "PRODUCTOS", "CODPRODUCTO", Val(TextBox9.Tag), EmpCodigo)
                    pesoMax = funcion.Descripcion_Tabla("''), (PESOMAXIMO", "PRODUCTOS", "CODPRODUCTO", Val(TextBox9.Tag), EmpCodigo)


                    For i = 0 To Me.dtEnvase.DefaultView.Count - 1
                        If CInt(Me.dtEnvase.DefaultView(i).Item("ControlarPeso")) = 1 Then
                            cantidad = cantidad + CType(dtEnvase.DefaultView(i).Item("Cantidad"), Decimal)
                        End If

                    Next
                    TxtMoneda3.TextoSQL(pesoneto)
                    TxtMoneda35.TextoSQL(pesoMin)
                    If pesoMin > 0 Then

                        If cantidad = 0 Then cantidad = 1
                    End If
                    TxtMoneda35.Tag = cantidad
                    TxtMoneda3_Validated(sender, e)
                    If TxtMoneda3.Text.Equals("") Then

                        Call cmdCancelarEnvase_Click(Nothing, Nothing)
                        Exit Sub
                    End If
                    If cantidad = 0 Then pesopromedio = 0 Else pesopromedio = CDec(TxtMoneda3.Text) / cantidad
                    If pesoMin > 0 Or pesoMax > 0 Then
                        If Not (pesopromedio >= pesoMin And (pesoMax = 0 Or pesopromedio <= pesoMax)) Then
                            MsgBox("El peso promedio no está dentro del márgen especificado", MsgBoxStyle.Critical, "Ventas")
                            TextBox19.Focus()
                            Exit Sub
                        End If
                    End If

                Catch ex As Exception

                End Try

            End If

            Panel3.Visible = False
            HabilitarPaneles()
            If MODIFICAPRECIO = 0 Then
                If Not IsNumeric(TxtMoneda4.Text) Then
                    Mensaje("Producto no tiene precio", WinPopup1)
                    Me.TextBox9.Focus()
                ElseIf CDec(Me.TxtMoneda4.Text) <= 0 Then
                    Mensaje("Producto no tiene precio", WinPopup1)
                    Me.TextBox9.Focus()
                Else
                    If TextBox9.Text.Trim.Length = 6 And banlong12 = 1 Then
                        TxtMoneda3_Validated(sender, e)
                    End If
                    Call Me.agregarDetalle()


                    If TextBox9.Text.Length = 12 Or ordenar <> 0 Then
                        Me.TxtMoneda3.Focus()
                    Else : Me.TextBox9.Focus()
                    End If
                End If
            Else
                If Not IsNumeric(TxtMoneda4.Text) Then
                    TxtMoneda4.Focus()
                ElseIf CDec(Me.TxtMoneda4.Text) <= 0 Then
                    TxtMoneda4.Focus()
                Else
                    If Not TextBox9.Text.Length = 12 Then
                        Call Me.agregarDetalle()
                        Me.TextBox9.Focus()
                    Else
                        If TextBox9.Text.Length = 12 Then
                            TxtMoneda3.Focus()
                        Else
                            If ordenar > 0 And TextBox9.Text.Length = 13 Then
                                TxtMoneda3.Focus()
                            End If
                        End If

                    End If


                End If
            End If
            If (TextBox9.Text.Length <> 12 Or banlong12 = 1) Or (TextBox9.Text.Length = 12 And funcion.Verificar_ValorEntero("PESABLE", "PRODUCTOS", "CODPRODUCTO", Val(TextBox6.Tag), EmpCodigo) = 1) Then
                If CONTROLLIMITE = 1 And Me.RadioButton2.Checked = True Then
                    Try
                        If CType(Me.TxtMoneda39.Text, Decimal) < 0 Then
                            If UsuNivel = 1 Then
                                If MsgBox("El Cliente ha superado el Límite de Crédito establecido" & vbCrLf & " ¿Desea Continuar? ", MsgBoxStyle.Critical + MsgBoxStyle.YesNo, "Venta") = MsgBoxResult.Yes Then
                                    Mensaje("Limite de credito excedido", WinPopup1)
                                Else
                                    Call EliminarDetalleLimite()
                                    Exit Sub
                                End If
                            Else
                                If MsgBox("El Cliente ha superado el Límite de Crédito establecido" & vbCrLf & "La linea se eliminara del detalle...", MsgBoxStyle.Critical + MsgBoxStyle.DefaultButton2, "Venta") = MsgBoxResult.Ok Then
                                    Call EliminarDetalleLimite()
                                    Exit Sub
                                End If
                            End If

                        End If
                    Catch ex As Exception
                    End Try
                End If
            End If
        End If
    End Sub

    Private Sub cmdCancelarEnvase_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCancelarEnvase.Click
        Panel3.Visible = False
        HabilitarPaneles()
        Dim i As Integer


        If EstadoDetalle = 2 Then 'se canceló modificar en detalle

            Dim ordenar As Integer = 0
            If TextBox9.Text.Length = 13 Then
                ordenar = funcion.Validar_Tabla("CODPRODUCTO", "PRODUCTOS", "CODIGOBARRA", TextBox9.Text, EmpCodigo & " AND PESOMAXIMO>0 AND ISNULL(PESABLE,0)=0 AND ISNULL(UNIDAD,0)=0 AND ACTUALIZARSTOCK=1 AND PRODUCTOACTIVO = 1")
            End If
            If (TextBox9.Text.Length <> 12 And ordenar = 0 And banlong12 = 0) Or (TextBox9.Text.Length = 12 And funcion.Verificar_ValorEntero("PESABLE", "PRODUCTOS", "CODPRODUCTO", Val(TextBox6.Tag), EmpCodigo) = 1) Then
                TxtMoneda3.Text = CType(Me.TxtMoneda33.Text, Decimal) - CType(Me.TxtMoneda29.Text, Decimal)

            End If
            Call TxtMoneda3_Validated(sender, e)
            Call RecontrolarEnvase()

        End If

        If EstadoDetalle = 0 Then '' se canceló agregar a detalle
            Me.dtEnvase.DefaultView.RowFilter = "Lin = " & Me.detVentas.Rows.Count + 1 & " and CodProducto = " & Me.TextBox13.Tag
            For i = 0 To Me.dtEnvase.DefaultView.Count - 1
                Me.dtEnvase.DefaultView.Delete(0)
            Next
            Call ResumenEnvase()

        End If
        Call Me.limpiarDetalle()
        Me.TextBox9.Focus()

    End Sub

    Private Sub RecontrolarEnvase()
        Dim NroLinea As Integer
        Call Me.MakeDataSet(0)
        Call Me.MakeDataStyle()
        Me.dgDetalle.DataSource = Me.detVentas
        Call Me.limpiarDetalle()

        If Me.detVentas.Rows.Count > 0 Then
            NroLinea = Me.detVentas.Rows.Count - 1
            Dim rc As New DataGridCell(NroLinea, 0)
            Me.dgDetalle.CurrentCell = rc
            Me.TextBox6.ReadOnly = True
            Me.TxtMoneda1.ReadOnly = True

        Else
            Me.dgDetalle.TableStyles.Clear()
            Me.dgDetalle.DataSource = Nothing

        End If
    End Sub

    Private Sub VolcarEnvase2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles VolcarEnvase2.Click
        If Me.TextBox1.Text = "" Then
            AgregarEnvase()
        End If
    End Sub

    Private Sub BorrarEnvase2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BorrarEnvase2.Click
        If Me.TextBox1.Text = "" Then
            EliminarEnvase()
        End If
    End Sub

    Private Sub TextBox13_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox13.TextChanged
        Call MostrarDatagridEnvase()

    End Sub

    Private Sub dgEnvase_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles dgEnvase.MouseUp
        Try
            Linea_9 = Me.dgEnvase.CurrentCell.RowNumber
            dgEnvase.Select(Linea_9)
            Call CargarLineaEnvase()
        Catch ex As Exception
        Finally

        End Try
    End Sub

    Private Sub CodigoBarraUnidad(ByVal unidad As Short)
        Dim codigobarra As String = Me.TextBox9.Text
        If unidad = 1 Then
            Dim codigo As String = codigobarra.Substring(1, 6)
            Dim peso As Decimal = codigobarra.Substring(7, 5)
            Me.TxtMoneda33.Text = peso
            Me.TxtMoneda33.TextoSQL(Me.TxtMoneda33.Text)
            TxtMoneda3.Text = peso
            TxtMoneda3.TextoSQL(TxtMoneda3.Text)
            Me.TextBox9.Text = funcion.Descripcion_Tabla("CODIGOBARRA", "PRODUCTOS", "CODIGOORIGINAL", codigo, EmpCodigo)
            Me.TextBox9.Tag = funcion.Descripcion_Tabla("CODPRODUCTO", "PRODUCTOS", "CODIGOORIGINAL", codigo, EmpCodigo)
            Me.TextBox10.Text = funcion.Descripcion_Tabla("DESPRODUCTO", "PRODUCTOS", "CODIGOORIGINAL", codigo, EmpCodigo)
            Call Me.MostrarEnvase()
            Exit Sub
        End If
    End Sub

    Private Sub CodigoBarra(ByVal unidad As Short)
        Dim codigobarra As String = Me.TextBox9.Text
        Dim codigo As String
        Dim peso As Decimal
        Dim peso1, peso2 As String
        If unidad = 1 Then
            codigo = codigobarra.Substring(1, 6)
            peso = codigobarra.Substring(7, 5)
        Else
            codigo = codigobarra.Substring(1, 6)
            peso1 = codigobarra.Substring(7, 3)
            peso2 = codigobarra.Substring(10, 2) & "0"
            peso = peso1 & "," & peso2
        End If
        Me.TextBox9.Text = funcion.Descripcion_Tabla("CODIGOBARRA", "PRODUCTOS", "CODIGOORIGINAL", codigo, EmpCodigo)
        Me.TextBox9_Validated(Nothing, Nothing)
        If Me.TextBox9.Text.Equals("") Then
            Call Me.limpiarDetalle()
            Me.TextBox9.Focus()
        Else
            If Me.TextBox9.Text.Substring(0, 1).Equals("A") = True Then
                Me.TxtMoneda33.TextoSQL(peso)
                Call Me.MostrarEnvase()
            Else
                If EstadoDetalle = 2 Then
                    dtEnvase.DefaultView.RowFilter = "Lin = " & Me.Linea & " and CodProducto = " & Me.TextBox9.Tag
                Else
                    dtEnvase.DefaultView.RowFilter = "Lin = " & Me.detVentas.Rows.Count + 1 & " and CodProducto = " & Me.TextBox9.Tag
                End If

                Me.TxtMoneda33.TextoSQL(0)
                Me.TxtMoneda3.TextoSQL(peso)
                Call Me.TxtMoneda3_Validated(Nothing, Nothing)

                If Me.TxtMoneda3.Text.Equals("") Then
                    Call Me.limpiarDetalle()
                    Me.TextBox9.Focus()
                Else
                    Try
                        If unidad = 0 Then
                            Dim pesoMin, pesoMax, pMin As Decimal
                            pesoMin = funcion.Descripcion_Tabla("''), (PESOMINIMO", "PRODUCTOS", "CODPRODUCTO", Val(TextBox9.Tag), EmpCodigo)
                            pesoMax = funcion.Descripcion_Tabla("''), (PESOMAXIMO", "PRODUCTOS", "CODPRODUCTO", Val(TextBox9.Tag), EmpCodigo)
                            pMin = TxtMoneda3.Text
                            If pesoMin > 0 Or pesoMax > 0 Then
                                If Not (pMin >= pesoMin And (pesoMax = 0 Or pMin <= pesoMax)) Then
                                    MsgBox("El peso promedio no está dentro del márgen especificado", MsgBoxStyle.Critical, "Ventas")
                                    Call Me.limpiarDetalle()
                                    Me.TextBox9.Focus()
                                    Exit Sub
                                End If
                            End If
                        End If
                    Catch ex As Exception

                    End Try
                    If MODIFICAPRECIO = 0 Then
                        If Not IsNumeric(TxtMoneda4.Text) Then
                            Mensaje("Producto no tiene precio", WinPopup1)
                            Me.TextBox9.Focus()
                            Exit Sub
                        ElseIf CDec(Me.TxtMoneda4.Text) <= 0 Then
                            Mensaje("Producto no tiene precio", WinPopup1)
                            Me.TextBox9.Focus()
                            Exit Sub
                        Else
                            Call Me.agregarDetalle()
                            Me.TextBox9.Focus()
                        End If

                    Else
                        If Not IsNumeric(TxtMoneda4.Text) Then
                            TxtMoneda4.Focus()
                        ElseIf CDec(Me.TxtMoneda4.Text) <= 0 Then
                            TxtMoneda4.Focus()
                        Else
                            Call Me.agregarDetalle()
                            Me.TextBox9.Focus()
                        End If
                    End If

                End If
            End If

        End If

    End Sub

    Private Sub limitecredunidad()
        If CONTROLLIMITE = 1 And Me.RadioButton2.Checked = True Then
            Try
                If CType(Me.TxtMoneda39.Text, Decimal) < 0 Then
                    If UsuNivel = 1 Then
                        If MsgBox("El Cliente ha superado el Límite de Crédito establecido" & vbCrLf & " ¿Desea Continuar? ", MsgBoxStyle.Critical + MsgBoxStyle.YesNo, "Venta") = MsgBoxResult.Yes Then
                            Mensaje("Limite de credito excedido", WinPopup1)
                        Else
                            Call Me.EliminarDetalleLimite()
                            Exit Sub
                        End If
                    Else
                        If MsgBox("El Cliente ha superado el Límite de Crédito establecido" & vbCrLf & "La linea se eliminara del detalle...", MsgBoxStyle.Critical + MsgBoxStyle.DefaultButton2, "Venta") = MsgBoxResult.Ok Then
                            Call Me.EliminarDetalleLimite()
                            Exit Sub
                        End If
                    End If

                End If
            Catch ex As Exception
            End Try
        End If
    End Sub


End Class
End Namespace

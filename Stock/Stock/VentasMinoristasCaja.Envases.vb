Imports BaseDato.accesoDato
Imports Funcion

Namespace Stock
Partial Public Class VentasMinoristasCaja
    Inherits System.Windows.Forms.Form

    '   DETALLE DE ENVASES

    Private Sub CargarLineaEnvase()
        TextBox19.Tag = dtEnvase.DefaultView(Linea_9).Item("CodEnvase")
        TextBox19.Text = funcion.Descripcion_Tabla("NUMENVASE", "ENVASE", "CODENVASE", dtEnvase.DefaultView(Linea_9).Item("CodEnvase"), EmpCodigo)
        Label39.Text = dtEnvase.DefaultView(Linea_9).Item("Envase")
        TextBox21.Text = dtEnvase.DefaultView(Linea_9).Item("LOTE")
        TxtMoneda28.TextoSQL(CDec(dtEnvase.DefaultView(Linea_9).Item("Cantidad")))
        TxtMoneda26.TextoSQL(CDec(dtEnvase.DefaultView(Linea_9).Item("Peso")))
        TxtMoneda30.TextoSQL(CDec(dtEnvase.DefaultView(Linea_9).Item("SubTotal")))

        EstadoDetalle9 = 2
        TextBox19.Focus()
    End Sub

    Private Sub MostrarEnvase()
        AgregarNuevoEnvase()

        TextBox13.Tag = TextBox9.Tag
        TextBox13.Text = TextBox9.Text
        Label21.Text = TextBox10.Text

        Panel3.Visible = True
        MostrarDatagridEnvase()
        calcularTotalEnvase()
        TextBox19.Focus()
        DeshabilitarPaneles()
    End Sub

    Private Sub MostrarDatagridEnvase()
        dgEnvase.TableStyles.Clear()
        dgEnvase.DataSource = Nothing
        MakeDataStyleEnvase()
        Try
            If EstadoDetalle = 2 Then
                dtEnvase.DefaultView.RowFilter = "Lin = " & Linea & " and CodProducto = " & TextBox13.Tag
            Else
                If Not (dtEnvase Is Nothing) Then
                    dtEnvase.DefaultView.RowFilter = "Lin = " & detVentas.Rows.Count + 1 & " and CodProducto = " & TextBox13.Tag
                End If
            End If

            If Not (dtEnvase Is Nothing) Then
                If dtEnvase.DefaultView.Count > 0 Then
                    dgEnvase.DataSource = dtEnvase.DefaultView
                    Dim FilaUltima As Integer = dtEnvase.DefaultView.Count - 1
                    Dim nuevo As New DataGridCell(FilaUltima, 0)
                    dgEnvase.CurrentCell = nuevo
                Else
                    dgEnvase.TableStyles.Clear()
                    dgEnvase.DataSource = Nothing
                End If
            End If
        Catch ex As Exception
            dgEnvase.TableStyles.Clear()
            dgEnvase.DataSource = Nothing
        End Try
    End Sub

    Private Sub RecontrolarEnvase()
        MakeDataSet(0)
        MakeDataStyle()
        dgDetalle.DataSource = detVentas
        limpiarDetalle()

        If detVentas.Rows.Count > 0 Then
            Dim FilaUltima As Integer = detVentas.Rows.Count - 1
            Dim nuevo As New DataGridCell(FilaUltima, 0)
            dgDetalle.CurrentCell = nuevo

            TextBox6.ReadOnly = True
            TxtMoneda1.ReadOnly = True
        Else
            dgDetalle.TableStyles.Clear()
            dgDetalle.DataSource = Nothing
        End If
    End Sub

    Private Sub ResumenEnvase()
        Dim aux As Integer, EnvaseAnterior As String
        Dim dV As DataTable
        Dim TotalEnvase As Decimal

        dV = dtEnvase.Copy
        dV.DefaultView.RowFilter = ""
        dV.DefaultView.RowFilter = "ControlarPeso = 1"
        dV.DefaultView.Sort = "NumEnvase"

        If dV.DefaultView.Count = 0 Then
            Label42.Text = ""
            Exit Sub

        End If
        Label42.Text = "Resumen de Envases: "
        TotalEnvase = 0
        For aux = 0 To dV.DefaultView.Count - 1
            If EnvaseAnterior <> dV.DefaultView.Item(aux).Item("NumEnvase") Then
                If EnvaseAnterior <> "" Then
                    If Not Label42.Text.Equals("") Then
                        Label42.Text = Label42.Text & "  "
                    End If
                    Label42.Text = Label42.Text & EnvaseAnterior & " = " & CStr(TotalEnvase)
                End If
                EnvaseAnterior = dV.DefaultView.Item(aux).Item("NumEnvase")
                TotalEnvase = 0
            End If
            TotalEnvase += dV.DefaultView.Item(aux).Item("Cantidad")
            If aux = dV.DefaultView.Count - 1 Then
                If Not Label42.Text.Equals("") Then
                    Label42.Text = Label42.Text & "  "
                End If
                Label42.Text = Label42.Text & EnvaseAnterior & " = " & CStr(TotalEnvase)
            End If
        Next aux
    End Sub

    Private Sub ListaTarjeta()

    End Sub

    Private Sub calcularTotalEnvase()
        Dim nCon As Decimal, joe As Integer

        nCon = 0
        For joe = 0 To dtEnvase.Rows.Count - 1
            If EstadoDetalle = 2 Then
                If dtEnvase.Rows(joe).Item("Lin") = Linea And dtEnvase.Rows(joe).Item("CodProducto") = TextBox13.Tag Then
                    nCon = nCon + CDec(dtEnvase.Rows(joe).Item("SubTotal"))
                End If
            Else
                If dtEnvase.Rows(joe).Item("Lin") = detVentas.Rows.Count + 1 And dtEnvase.Rows(joe).Item("CodProducto") = TextBox13.Tag Then
                    nCon = nCon + CDec(dtEnvase.Rows(joe).Item("SubTotal"))
                End If
            End If
        Next joe

        TxtMoneda29.TextoSQL(nCon)
    End Sub

    Private Sub cmdAceptarEnvase_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) _
        Handles cmdAceptarEnvase.Click
        Dim pesoPromedio As Decimal = 0
        Dim pesable As Integer
        If TextBox1.Text.Equals("") Then
            Try
                If TextBox9.Text.Length = 12 And funcion.Verificar_ValorEntero("PESABLE", "PRODUCTOS", "CODPRODUCTO",
                                                                               Val(TextBox9.Tag), EmpCodigo) = 0 Or
                                                 banlong12 = 1 Then
                    recalcularDetalle()
                End If

                pesable = 0
                If Not EstadoDetalle = 2 Then
                    TxtMoneda33.Text = TxtMoneda3.Text
                End If


                Dim pesoBalanza As Decimal
                Dim PesosEnvases As Decimal
                Dim rest As Decimal
                Dim pesoMinimo As Decimal
                Dim pesoMaximo As Decimal
                pesoBalanza = TxtMoneda33.Text
                PesosEnvases = TxtMoneda29.Text
                rest = pesoBalanza - PesosEnvases
                pesable = funcion.Verificar_ValorEntero("PESABLE", "PRODUCTOS", "CODIGOBARRA",
                                                        TextBox9.Text.Trim(), EmpCodigo)
                If pesable = 1 Then
                    pesoMinimo = funcion.Descripcion_Tabla("''), (PESOMINIMO", "PRODUCTOS", "CODPRODUCTO",
                                                           Val(TextBox9.Tag), EmpCodigo)
                    pesoMaximo = funcion.Descripcion_Tabla("''), (PESOMAXIMO", "PRODUCTOS", "CODPRODUCTO",
                                                           Val(TextBox9.Tag), EmpCodigo)
                    Dim contEnvases As Integer
                    For contEnvases = 0 To dtEnvase.DefaultView.Count - 1
                        If CInt(dtEnvase.DefaultView(contEnvases).Item("ControlarPeso")) = 1 Then _
                            pesoPromedio += CDec(dtEnvase.DefaultView(contEnvases).Item("Cantidad"))
                    Next contEnvases


                    TxtMoneda3.TextoSQL(CStr(rest))
                    TxtMoneda35.TextoSQL(CStr(pesoMinimo))

                    If pesoMinimo > 0 Then
                        If pesoPromedio = 0 Then pesoPromedio = 1
                    End If
                    TxtMoneda35.Tag = pesoPromedio
                    TxtMoneda3_Validated(sender, e)

                    If TxtMoneda3.Text.Equals("") Then
                        Call cmdCancelarEnvase_Click(Nothing, Nothing)
                        Exit Sub
                    End If

                    Dim pesoPromProd As Decimal
                    If pesoPromedio = 0 Then
                        pesoPromProd = 0
                    Else
                        pesoPromProd = CDec(TxtMoneda3.Text) / pesoPromedio
                    End If
                    If pesoMinimo > 0 Or pesoMaximo > 0 Then
                        If Not (pesoPromProd >= pesoMinimo And (pesoMaximo = 0 Or pesoPromProd <= pesoMaximo)) Then
                            MsgBox("El peso promedio no está dentro del márgen especificado", MsgBoxStyle.Critical,
                                   "Ventas")
                            TextBox19.Focus()
                            Exit Sub
                        End If
                    End If
                End If
            Catch ex As Exception

            End Try

            Panel3.Visible = False

            HabilitarPaneles()
            If MODIFICAPRECIO = 0 Then
                If Not IsNumeric(TxtMoneda4.Text) Then
                    Mensaje("Producto no tiene precio", WinPopup1)
                    TextBox9.Focus()
                ElseIf Not CDec(TxtMoneda4.Text) > 0 Then
                    Mensaje("Producto no tiene precio", WinPopup1)
                    TextBox9.Focus()
                Else
                    agregarDetalle()
                    TextBox9.Focus()
                End If
            Else
                If Not IsNumeric(TxtMoneda4.Text) Then
                    TxtMoneda4.Focus()

                ElseIf Not CDec(TxtMoneda4.Text) > 0 Then
                    TxtMoneda4.Focus()
                Else
                    agregarDetalle()
                    TextBox9.Focus()
                End If
            End If

            If CONTROLLIMITE = 1 And RadioButton2.Checked Then
                Try
                    If CDec(TxtMoneda39.Text) < 0 Then
                        If UsuNivel = 1 Then
                            If MsgBox("El Cliente ha superado el Límite de Crédito establecido" & vbCrLf & " ¿Desea Continuar? ", MsgBoxStyle.YesNo Or MsgBoxStyle.Critical, "Venta") = MsgBoxResult.Yes Then
                                Mensaje("Limite de credito excedido...", WinPopup1)
                            Else
                                EliminarDetalleLimite()
                            End If
                        Else
                            If MsgBox("El Cliente ha superado el Límite de Crédito establecido" & vbCrLf & "La linea se eliminara del detalle...", MsgBoxStyle.Critical Or MsgBoxStyle.DefaultButton2, "Venta") = MsgBoxResult.Ok Then
                                EliminarDetalleLimite()
                            End If
                        End If
                    End If
                Catch ex As Exception

                End Try
            End If
        End If
    End Sub

    Private Sub cmdCancelarEnvase_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) _
        Handles cmdCancelarEnvase.Click
        Panel3.Visible = False
        HabilitarPaneles()

        If EstadoDetalle = 2 Then
            If funcion.Verificar_ValorEntero("PESABLE", "PRODUCTOS", "CODIGOBARRA", TextBox9.Text.Trim(), EmpCodigo) = 1 Then
                TxtMoneda3.Text = CDec(TxtMoneda33.Text) - CDec(TxtMoneda29.Text)
            End If
            If TextBox9.Text.Length = 12 And funcion.Verificar_ValorEntero("PESABLE", "PRODUCTOS", "CODPRODUCTO",
                                                                           Val(TextBox9.Tag), EmpCodigo) = 0 Or
                                             banlong12 = 1 Then
                recalcularDetalle()
            End If
            recalcularPrecio()
            RecontrolarEnvase()
        End If

        If EstadoDetalle = 0 Then
            dtEnvase.DefaultView.RowFilter = "Lin = " & detVentas.Rows.Count + 1 & " and CodProducto = " & TextBox13.Tag
            Dim joe As Integer
            For joe = 0 To dtEnvase.DefaultView.Count - 1
                dtEnvase.DefaultView.Delete(0)
            Next joe
            ResumenEnvase()
        End If

        limpiarDetalle()
        TextBox9.Focus()
    End Sub

#Region "Teclas Rapidas"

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

#End Region

    Private Sub TextBox13_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox13.TextChanged
        MostrarDatagridEnvase()
    End Sub

    Private Sub dgEnvase_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) _
        Handles dgEnvase.MouseUp
        Try
            Linea_9 = dgEnvase.CurrentCell.RowNumber
            dgEnvase.Select(Linea_9)
            CargarLineaEnvase()
        Catch ex As Exception

        Finally
        End Try
    End Sub

    Private Sub CodigoBarraNoPesable()
        Try
            Dim CodigoBarra As String = TextBox9.Text
            Dim unidad As Decimal
            Dim pesable As String
            pesable = funcion.Descripcion_Tabla("PESABLE", "PRODUCTOS", "CODIGOBARRA", CodigoBarra, EmpCodigo)
            If pesable = 0 Then
                unidad = 1
                TextBox9.Text = funcion.Descripcion_Tabla("CODIGOBARRA", "PRODUCTOS", "CODIGOBARRA", CodigoBarra,
                                                          EmpCodigo)
                If TextBox9.Text.Equals("") Then
                    limpiarDetalle()
                    TextBox9.Focus()
                Else
                    TxtMoneda33.TextoSQL(0)
                    TxtMoneda3.TextoSQL(unidad)
                    TxtMoneda3_Validated(Nothing, Nothing)

                    If TxtMoneda3.Text.Equals("") Then
                        limpiarDetalle()
                        TextBox9.Focus()
                        Exit Sub
                    End If

                    Try
                        Dim pesoMinimoProd As Decimal
                        Dim pesoMaximoProd As Decimal
                        Dim pesoProd As Decimal
                        pesoMinimoProd = funcion.Descripcion_Tabla("''), (PESOMINIMO", "PRODUCTOS", "CODPRODUCTO",
                                                                   Val(TextBox9.Tag), EmpCodigo)
                        pesoMaximoProd = funcion.Descripcion_Tabla("''), (PESOMAXIMO", "PRODUCTOS", "CODPRODUCTO",
                                                                   Val(TextBox9.Tag), EmpCodigo)
                        pesoProd = CDec(TxtMoneda3.Text)
                        If pesoMinimoProd > 0 Or pesoMaximoProd > 0 Then
                            If Not (pesoProd >= pesoMinimoProd And (pesoMaximoProd = 0 Or pesoProd <= pesoMaximoProd)) Then
                                MsgBox("El peso promedio no está dentro del márgen especificado", MsgBoxStyle.Critical,
                                       "Ventas")
                                limpiarDetalle()
                                TextBox9.Focus()
                                Exit Sub
                            End If
                        End If
                    Catch ex As Exception

                    End Try
                    If MODIFICAPRECIO = 0 Then
                        If Not IsNumeric(TxtMoneda4.Text) Then
                            Mensaje("Producto no tiene precio", WinPopup1)
                            TextBox9.Focus()
                        ElseIf Not CDec(TxtMoneda4.Text) > 0 Then
                            Mensaje("Producto no tiene precio", WinPopup1)
                            TextBox9.Focus()
                        Else
                            agregarDetalle()
                            TextBox9.Focus()
                        End If
                    Else
                        If Not IsNumeric(TxtMoneda4.Text) Then
                            TxtMoneda4.Focus()

                        ElseIf Not CDec(TxtMoneda4.Text) > 0 Then
                            TxtMoneda4.Focus()
                        Else
                            agregarDetalle()
                            TextBox9.Focus()
                        End If
                    End If

                    If CONTROLLIMITE = 1 And RadioButton2.Checked Then
                        Try
                            If CDec(TxtMoneda39.Text) < 0 Then
                                If UsuNivel = 1 Then
                                    If MsgBox("El Cliente ha superado el Límite de Crédito establecido" & vbCrLf &
                                              " ¿Desea Continuar? ", MsgBoxStyle.YesNo Or MsgBoxStyle.Critical,
                                              "Venta") = MsgBoxResult.Yes Then
                                        Mensaje("Limite de credito excedido...", WinPopup1)
                                    Else
                                        EliminarDetalleLimite()
                                    End If
                                Else
                                    If MsgBox("El Cliente ha superado el Límite de Crédito establecido" & vbCrLf &
                                              "La linea se eliminara del detalle...", MsgBoxStyle.Critical Or
                                              MsgBoxStyle.DefaultButton2, "Venta") = MsgBoxResult.Ok Then
                                        EliminarDetalleLimite()
                                    End If
                                End If
                            End If
                        Catch ex As Exception

                        End Try
                    End If
                End If
            End If
        Catch ex As Exception
            MsgBox(ex.Message + " codigo de barra productos no pesables")

        End Try
    End Sub

    Private Sub CodigoBarraUnidad(ByVal unidad As Short)
        Dim CodigoBarra As String = TextBox9.Text
        If unidad = 1 Then
            Dim codProductoCB As String = CodigoBarra.Substring(1, 6)
            Dim cantCB As String = CodigoBarra.Substring(7, 5)
            Dim cantCBDecimal As Decimal
            cantCBDecimal = cantCB

            TxtMoneda33.Text = CStr(cantCBDecimal)
            TxtMoneda33.TextoSQL(TxtMoneda33.Text)


            TxtMoneda3.Text = CStr(cantCBDecimal)
            TxtMoneda3.TextoSQL(TxtMoneda3.Text)

            TextBox9.Text = funcion.Descripcion_Tabla("CODIGOBARRA", "PRODUCTOS", "CODIGOORIGINAL", codProductoCB,
                                                      EmpCodigo)
            TextBox9.Tag = funcion.Descripcion_Tabla("CODPRODUCTO", "PRODUCTOS", "CODIGOORIGINAL", codProductoCB,
                                                     EmpCodigo)
            TextBox10.Text = funcion.Descripcion_Tabla("DESPRODUCTO", "PRODUCTOS", "CODIGOORIGINAL", codProductoCB,
                                                       EmpCodigo)
        End If

    End Sub
End Class
End Namespace

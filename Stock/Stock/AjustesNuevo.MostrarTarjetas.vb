Namespace Stock
Partial Public Class AjustesNuevo
    Inherits System.Windows.Forms.Form

#Region "Variables"

#End Region

    Private Sub TextBox5_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox5.Validated

#Region "Codigo Anterior"

        If RadioButton1.Checked = False Then
            If TextBox5.Text.Trim.Length > 0 Then

                If funcion.Validar_Tabla("CODTPY", "TPYSTOCK", "NUMPTY = '" & Me.TextBox5.Text.Trim.Replace("'", "''") & "' AND ESTADO = 0 AND  CODPRODUCTO = " & TextBox9.Tag & " ----- " & "", "", "") > 0 Then
                    Me.TextBox5.Tag = funcion.Validar_Tabla("CODTPY", "TPYSTOCK", "NUMPTY = '" & Me.TextBox5.Text.Trim.Replace("'", "''") & "' AND CODSUCURSAL = " & Me.TextBox2.Tag & " AND ESTADO = 0 AND CODPRODUCTO = " & TextBox9.Tag & " ----" & "", "", EmpCodigo)
                    If Me.TextBox5.Tag = 0 Then
                        Mensaje("Tpy Nº " & Me.TextBox5.Text.Trim & "  no pertenece a la Sucursal " & Me.Label1.Text, Me.WinPopup1)
                        Me.TextBox5.Focus()
                        Exit Sub
                    End If
                Else
                    Mensaje("Tpy Nº " & Me.TextBox5.Text.Trim & " no existe o no se encuentra en la Sucursal " & Me.Label1.Text, Me.WinPopup1)
                    Me.TextBox5.Focus()
                    Exit Sub
                End If

                Dim ContCantidad As Decimal = 0

                If Me.TextBox5.Text.Trim.Length > 0 And Me.TextBox20.Text.Trim.Length = 0 And EstadoDetalle8 = 0 Then
                    If IsNumeric(Me.TextBox5.Text.Trim) = True Then

                        Me.detTarjetas.DefaultView.RowFilter = "CodProducto = " & Me.TextBox9.Tag & " "
                        For x As Long = 0 To Me.detTarjetas.DefaultView.Count - 1

                            ContCantidad = ContCantidad + Me.detTarjetas.DefaultView.Item(x).Item("Cantidad")
                        Next
                        Me.detTarjetas.DefaultView.RowFilter = ""

                        Me.TextBox20.Text = Val(Me.TextBox5.Text) + (CantidadAux - 1 - ContCantidad)
                        If Me.TextBox20.Text.Trim.Length <> Me.TextBox5.Text.Trim.Length Then
                            For x As Long = 1 To Me.TextBox5.Text.Trim.Length - Me.TextBox20.Text.Trim.Length
                                Me.TextBox20.Text = "0" & Me.TextBox20.Text
                            Next
                        End If
                    End If
                End If
            End If

        Else
            If TextBox5.Text.Trim.Length > 0 Then
                If funcion.Validar_Tabla("CODTPY", "TPYSTOCK", "NUMPTY", TextBox5.Text.Trim.Replace("'", "''") & "' AND  CODPRODUCTO = " & TextBox9.Tag & " AND ESTADO = 0 ----", EmpCodigo) > 0 Then
                    Mensaje("Número de Tpy ya se encuentra cargado en el Stock de Tpy...", WinPopup1)
                    Me.TextBox5.Focus()
                    Exit Sub
                End If
            End If

            Dim ContCantidad As Decimal = 0

            If Me.TextBox5.Text.Trim.Length > 0 And Me.TextBox20.Text.Trim.Length = 0 And EstadoDetalle8 = 0 Then
                If IsNumeric(Me.TextBox5.Text.Trim) = True Then

                    Me.detTarjetas.DefaultView.RowFilter = "CodProducto = " & Me.TextBox9.Tag & " "
                    For x As Long = 0 To Me.detTarjetas.DefaultView.Count - 1

                        ContCantidad = ContCantidad + Me.detTarjetas.DefaultView.Item(x).Item("Cantidad")
                    Next
                    Me.detTarjetas.DefaultView.RowFilter = ""

                    Me.TextBox20.Text = Val(Me.TextBox5.Text) + (CantidadAux - 1 - ContCantidad)

                    If Me.TextBox20.Text.Length > 0 Then
                        Dim Text As String = ""
                        For x As Long = Val(Me.TextBox5.Text) To CDec(Me.TextBox20.Text)
                            Text = funcion.Validar_Tabla("NUMPTY", "TPYSTOCK", "NUMPTY = '" & x & "'" & "  AND ESTADO = 0 AND CODPRODUCTO = " & TextBox9.Tag & " ----", "", EmpCodigo)
                            If Text <> "0" Then
                                Mensaje("El número de TPY " & Text & " ya existe en su stock", Nothing)
                                If funcion.Validar_Tabla("NUMPTY", "TPYSTOCK", "NUMPTY = '" & x - 1 & "' AND ESTADO = 0 AND CODPRODUCTO = " & Me.TextBox9.Tag & " ----", "", EmpCodigo) = "0" Then
                                    Me.TextBox20.Text = (x - 1).ToString.PadLeft(Me.TextBox5.Text.Trim.Length, "0"c)
                                    Exit Sub
                                Else
                                    Me.TextBox20.Text = ""
                                    Me.TextBox5.Focus()
                                    Exit Sub
                                End If
                            End If
                        Next
                    End If
                    If Me.TextBox20.Text.Trim.Length <> Me.TextBox5.Text.Trim.Length Then
                        For x As Long = 1 To Me.TextBox5.Text.Trim.Length - Me.TextBox20.Text.Trim.Length
                            Me.TextBox20.Text = "0" & Me.TextBox20.Text
                        Next
                    End If
                End If
            End If
        End If

#End Region


    End Sub

    Private Sub cmdMostrarSimcard_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdMostrarSimcard.Click
        DeshabilitarPaneles()
        Me.Panel9.Visible = True
        Me.Panel9.BringToFront()
        Me.TextBox19.Enabled = False
        Me.Button6.Focus()
    End Sub

    Private Sub CmdMostrarESN_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdMostrarESN.Click
        DeshabilitarPaneles()

        Me.Panel8.Visible = True
        Me.Panel8.BringToFront()
        Me.TextBox21.Enabled = False
        Me.Button4.Focus()
    End Sub

#Region "Métodos"

    Private Sub CargarDsnBinds()
        If Me.TextBox1.Text.Trim.Length > 0 Then
            detDsn = sentAjustes.CargarDsn(CLng(Me.TextBox1.Text))
            If detDsn.Rows.Count > 0 Then
                Me.dgDsn.DataSource = detDsn
                MakeStyleDSN()
            Else
                Me.dgDsn.DataSource = Nothing
            End If
        End If

    End Sub

    Private Sub CargarSimCardBinds()
        If Me.TextBox1.Text.Trim.Length > 0 Then
            detSimcard = sentAjustes.CargarSimCard(CLng(Me.TextBox1.Text))
            If detSimcard.Rows.Count > 0 Then
                Me.dgSimcard.DataSource = detSimcard
                MakeStyleSimcard()
            Else
                Me.dgSimcard.DataSource = Nothing
            End If
        End If
    End Sub

    Private Sub CargarTpyBinds()
        If Me.TextBox1.Text.Trim.Length > 0 Then
            detTarjetas = sentAjustes.CargarTpy(CLng(Me.TextBox1.Text))
            If detTarjetas.Rows.Count > 0 Then
                Me.dgTarjeta.DataSource = detTarjetas
                MakeStyleTarjeta()
            Else
                Me.dgTarjeta.DataSource = Nothing
            End If
        End If
    End Sub

    Private Sub DesHabilitarShow()
        Me.cmdMostrarTPY.Enabled = False
        Me.cmdMostrarSimcard.Enabled = False
        Me.CmdMostrarESN.Enabled = False
    End Sub

    Private Sub HabilitarShow()
        Me.cmdMostrarTPY.Enabled = True
        Me.cmdMostrarSimcard.Enabled = True
        Me.CmdMostrarESN.Enabled = True
    End Sub

#End Region

    Private Sub cmdCancelarTpy_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCancelarTpy.Click
        HabilitarPaneles()
        Me.Panel1.Visible = False
        Me.Panel1.BringToFront()
        Me.TextBox9.Focus()
    End Sub

    Private Sub cmdAceptarTpy_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdAceptarTpy.Click
#Region "Codigo Anterior"

        If RadioButton1.Checked = True Then
            If Me.TxtMoneda3.Text = "" Then
                Me.TxtMoneda3.Text = 0
            End If

            If Me.TextBox5.Text.Trim.Length = 0 And Me.TextBox20.Text.Trim.Length = 0 Then
                HabilitarPaneles()
                Me.Panel1.Visible = False
                Me.TextBox9.Focus()
                Exit Sub
            End If

            If Me.TextBox5.Text.Trim.Length = 0 Then
                Mensaje("Ingrese el Primer Número", Me.WinPopup1)
                Me.TextBox5.Focus()
                Exit Sub
            End If

            If Me.TextBox20.Text.Trim.Length = 0 Then
                Mensaje("Ingrese el Último Número", Me.WinPopup1)
                Me.TextBox20.Focus()
                Exit Sub
            End If

            If Me.TextBox5.Text.Trim.Length < 11 Then
                Mensaje("El Primer Número debe tener al menos 11 Digitos", Me.WinPopup1)
                Me.TextBox5.Focus()
                Exit Sub
            End If

            If Me.TextBox20.Text.Trim.Length < 11 Then
                Mensaje("El Último Número debe tener al menos 11 Digitos", Me.WinPopup1)
                Me.TextBox20.Focus()
                Exit Sub
            End If

            If Me.TextBox5.Text.Trim.Length <> Me.TextBox20.Text.Trim.Length Then
                Mensaje("Los Numeros deben tener la misma Longitud", Me.WinPopup1)
                Me.TextBox5.Focus()
                Exit Sub
            End If

            Try
                CuatroPrimero = Me.TextBox5.Text.Trim.Substring(Me.TextBox5.Text.Trim.Length - 4)
                CuatroUltimo = Me.TextBox20.Text.Trim.Substring(Me.TextBox20.Text.Trim.Length - 4)
            Catch ex As Exception
                Mensaje("Ha Ocurrido un error durante la extración de los cuatros digitos de generación", Me.WinPopup1)
            End Try

            If IsNumeric(CuatroPrimero) = False Then
                Mensaje("Los Cuatro Últimos digitos del Primer Número no es válido", Me.WinPopup1)
                Me.TextBox5.Focus()
                Exit Sub
            End If

            If IsNumeric(CuatroUltimo) = False Then
                Mensaje("Los Cuatro Últimos digitos del Último Número no es válido", Me.WinPopup1)
                Me.TextBox20.Focus()
                Exit Sub
            End If

            If Val(Me.TextBox5.Text.Trim) > Val(Me.TextBox20.Text.Trim) Then
                Mensaje("El Primer Número debe ser menor al Último Número", Me.WinPopup1)
                Me.TextBox5.Focus()
                Exit Sub
            End If

            Dim cantidadCar As Decimal = CDec(Val(CuatroUltimo.Trim) - Val(CuatroPrimero.Trim)) + 1 'cantidad de registro a generar

            Dim cantCargada As Decimal = 0

            For i As Long = 0 To Me.detTarjetas.Rows.Count - 1
                If (((Me.TextBox5.Text.Trim >= Me.detTarjetas.Rows(i).Item("DesdeCodigo") And Me.TextBox5.Text.Trim <= Me.detTarjetas.Rows(i).Item("HastaCodigo")) Or _
                     (Me.TextBox20.Text.Trim >= Me.detTarjetas.Rows(i).Item("DesdeCodigo") And Me.TextBox20.Text.Trim <= Me.detTarjetas.Rows(i).Item("HastaCodigo")) Or _
                     (Me.TextBox5.Text.Trim <= Me.detTarjetas.Rows(i).Item("DesdeCodigo") And Me.TextBox20.Text.Trim >= Me.detTarjetas.Rows(i).Item("HastaCodigo"))) _
                      And Me.EstadoDetalle8 = 0) And Me.detTarjetas.Rows(i).Item("CodProducto") = Me.TextBox9.Tag Then
                    Mensaje("El Rango ingresado no es válido...", Me.WinPopup1)
                    Me.TextBox5.Focus()
                    Exit Sub
                End If
            Next
            For i As Long = 0 To Me.detTarjetas.Rows.Count - 1
                If Me.detTarjetas.Rows(i).Item("CodProducto") = Me.TextBox9.Tag Then
                    cantCargada = cantCargada + Me.detTarjetas.Rows(i).Item("Cantidad")
                End If
            Next
            If IsDBNull(cantCargada) = True Then
                cantCargada = 0
            End If
            Dim TOTAL As Decimal

            TOTAL = cantCargada + (CDec(Val(Me.TextBox20.Text.Trim) - Val(Me.TextBox5.Text.Trim)) + 1)
            If ((cantCargada + (CDec(Val(Me.TextBox20.Text.Trim) - Val(Me.TextBox5.Text.Trim)) + 1)) > CantidadAux) And Me.EstadoDetalle8 = 0 Then
                Mensaje("El rango no corresponde a la cantidad ingresada...Verifique!!!", Me.WinPopup1)
                Me.TextBox5.Text = ""
                Me.TextBox20.Text = ""
                Me.TextBox5.Focus()
                Exit Sub
            Else

                If GenerarTarjetas() = True Then
                    MsgBox("Generación de Códigos de Tarjetas Finalizada Exitosamente....", MsgBoxStyle.Information, "Tarjetas")

                    Me.TextBox5.Text = ""
                    Me.TextBox20.Text = ""
                    Me.TextBox5.Focus()
                Else
                    MsgBox("Ha ocurrido un error durante la generación...", MsgBoxStyle.Exclamation, "Tarjetas")
                End If
            End If

        Else
            If Me.TxtMoneda3.Text = "" Then
                Me.TxtMoneda3.Text = 0
            End If

            If Me.TextBox5.Text.Trim.Length = 0 And Me.TextBox20.Text.Trim.Length = 0 Then
                HabilitarPaneles()
                Me.Panel1.Visible = False
                Me.TextBox9.Focus()
                Exit Sub
            End If

            If Me.TextBox5.Text.Trim.Length = 0 Then
                Mensaje("Ingrese el Primer Número", Me.WinPopup1)
                Me.TextBox5.Focus()
                Exit Sub
            End If

            If Me.TextBox20.Text.Trim.Length = 0 Then
                Mensaje("Ingrese el Último Número", Me.WinPopup1)
                Me.TextBox20.Focus()
                Exit Sub
            End If

            If Me.TextBox5.Text.Trim.Length < 11 Then
                Mensaje("El Primer Número debe tener al menos 11 Digitos", Me.WinPopup1)
                Me.TextBox5.Focus()
                Exit Sub
            End If

            If Me.TextBox20.Text.Trim.Length < 11 Then
                Mensaje("El Último Número debe tener al menos 11 Digitos", Me.WinPopup1)
                Me.TextBox20.Focus()
                Exit Sub
            End If

            If Me.TextBox5.Text.Trim.Length <> Me.TextBox20.Text.Trim.Length Then
                Mensaje("Los Numeros deben tener la misma Longitud", Me.WinPopup1)
                Me.TextBox5.Focus()
                Exit Sub
            End If
            Try
                CuatroPrimero = Me.TextBox5.Text.Trim.Substring(Me.TextBox5.Text.Trim.Length - 4)
                CuatroUltimo = Me.TextBox20.Text.Trim.Substring(Me.TextBox20.Text.Trim.Length - 4)
            Catch ex As Exception
                MsgBox(ex.ToString)
            End Try
            If IsNumeric(CuatroPrimero) = False Then
                Mensaje("Los Cuatro Últimos digitos del Primer Número no es válido", Me.WinPopup1)
                Me.TextBox5.Focus()
                Exit Sub
            End If
            If IsNumeric(CuatroUltimo) = False Then
                Mensaje("Los Cuatro Últimos digitos del Último Número no es válido", Me.WinPopup1)
                Me.TextBox20.Focus()
                Exit Sub
            End If
            If Val(Me.TextBox5.Text.Trim) > Val(Me.TextBox20.Text.Trim) Then
                Mensaje("El Primer Número debe ser menor al Último Número", Me.WinPopup1)
                Me.TextBox5.Focus()
                Exit Sub
            End If
            Dim cantidadCar As Decimal = CDec(Val(CuatroUltimo.Trim) - Val(CuatroPrimero.Trim)) + 1 'cantidad de registro a generar
            Dim cantCargada As Decimal = 0
            For i As Long = 0 To Me.detTarjetas.Rows.Count - 1
                If (((Me.TextBox5.Text.Trim >= Me.detTarjetas.Rows(i).Item("DesdeCodigo") And Me.TextBox5.Text.Trim <= Me.detTarjetas.Rows(i).Item("HastaCodigo")) Or _
                     (Me.TextBox20.Text.Trim >= Me.detTarjetas.Rows(i).Item("DesdeCodigo") And Me.TextBox20.Text.Trim <= Me.detTarjetas.Rows(i).Item("HastaCodigo")) Or _
                     (Me.TextBox5.Text.Trim <= Me.detTarjetas.Rows(i).Item("DesdeCodigo") And Me.TextBox20.Text.Trim >= Me.detTarjetas.Rows(i).Item("HastaCodigo"))) _
                      And Me.EstadoDetalle8 = 0) And Me.detTarjetas.Rows(i).Item("CodProducto") = Me.TextBox9.Tag Then
                    Mensaje("El Rango ingresado no es válido...", Me.WinPopup1)
                    Me.TextBox5.Focus()
                    Exit Sub
                End If
            Next
            For i As Long = 0 To Me.detTarjetas.Rows.Count - 1
                If Me.detTarjetas.Rows(i).Item("CodProducto") = Me.TextBox9.Tag Then
                    cantCargada = cantCargada + Me.detTarjetas.Rows(i).Item("Cantidad")
                End If
            Next
            If IsDBNull(cantCargada) = True Then
                cantCargada = 0
            End If
            Dim TOTAL As Decimal

            TOTAL = cantCargada + (CDec(Val(Me.TextBox20.Text.Trim) - Val(Me.TextBox5.Text.Trim)) + 1)
            If ((cantCargada + (CDec(Val(Me.TextBox20.Text.Trim) - Val(Me.TextBox5.Text.Trim)) + 1)) > CantidadAux) And Me.EstadoDetalle8 = 0 Then
                Mensaje("El rango no corresponde a la cantidad ingresada...Verifique!!!", Me.WinPopup1)
                Me.TextBox5.Text = ""
                Me.TextBox20.Text = ""
                Me.TextBox5.Focus()
                Exit Sub
            Else
                Dim detTarjetiasRes As New DataTable
                If Me.detTarjetas.Rows.Count > 0 Then
                    detTarjetiasRes = Me.detTarjetas.Copy
                End If
                If CargarTarjetas(TextBox9.Tag, Me.TextBox5.Text.Trim, Me.TextBox20.Text.Trim, CLng(CDec(Val(Me.TextBox20.Text.Trim) - Val(Me.TextBox5.Text.Trim)) + 1), Me.TextBox2.Tag) <> "0" Then

                    MsgBox(CargarTarjetas(TextBox9.Tag, Me.TextBox5.Text.Trim, Me.TextBox20.Text.Trim, CLng(CDec(Val(Me.TextBox20.Text.Trim) - Val(Me.TextBox5.Text.Trim)) + 1), Me.TextBox2.Tag), MsgBoxStyle.Critical, "Tarjetas")
                Else
                    If GenerarTarjetasMenos() = True Then
                        MsgBox("Generación de Códigos de Tarjetas Finalizada Exitosamente....", MsgBoxStyle.Information, "Tarjetas")
                        Me.TextBox5.Text = ""
                        Me.TextBox20.Text = ""
                        Me.TextBox5.Focus()
                    Else
                        MsgBox("Ha ocurrido un error durante la generación...", MsgBoxStyle.Exclamation, "Tarjetas")
                    End If
                End If

            End If

        End If

#End Region

    End Sub

End Class
End Namespace

Imports FacturacionElectronica

Namespace stock
Partial Public Class VentasPunto
    Inherits System.Windows.Forms.Form

    Private Sub cmdGrabar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdGrabar.Click

        If opcion = 0 Then llamarcomprobante()

        If txtCliente.Text = "" Then
            Mensaje("Ingrese un Cliente")
            txtCliente.Focus()

        ElseIf TextBox3.Text = "" Then
            Mensaje("Ingrese un Comprobante")
            TextBox3.Focus()
            llamarcomprobante()
        ElseIf TextBox4.Text = "" Then
            Mensaje("Ingrese un Numero")
            TextBox4.Focus()
        ElseIf txtKmRecorridos.Text = "" Then
            Mensaje("Ingrese los km a recorrer")
            txtKmRecorridos.Focus()
        ElseIf sentFuncion.Validar_Tabla("codventa", "VENTAS", "NUMVENTA", TextBox4.Text, Principal.EmpCodigo & " AND CODCOMPROBANTE = " & TextBox3.Tag & _
                             "  AND CODSUCURSAL = " & TextBox17.Tag & _
                             " AND NROTIMBRADO = '" & NroTimbrado & "'") > 0 Then
            Mensaje("Número de Comprobante ya Existe.!!!")
            TextBox4.Text = ""
            TextBox4.Focus()

        ElseIf Not IsDate(TextBox5.Text) Then
            Mensaje("Ingrese una fecha")

        ElseIf TextBox6.Text = "" Then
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
        ElseIf TextBox21.Text = "" And TextBox34.Text <> "" Then
            Mensaje("Ingrese Vehiculo")
            TextBox21.Focus()
        ElseIf TextBox34.Text = "" And TextBox21.Text <> "" Then
            Mensaje("Ingrese Chofer")
            TextBox31.Focus()
        ElseIf TextBox35.Text = "" And TextBox36.Text <> "" Then
            Mensaje("Ingrese Transportista")
            TextBox35.Focus()
        ElseIf TextBox36.Text = "" And TextBox35.Text <> "" Then
            Mensaje("Ingrese Ruc del Transportista")
            TextBox36.Focus()
        ElseIf TextBox36.Text = "" And TextBox35.Text = "" And TextBox31.Text = "" And TextBox21.Text = "" Then
            Mensaje("Ingrese Chofer o Transportista")
            TextBox21.Focus()
        ElseIf detVentasPunto.Rows.Count = 0 Then
            Mensaje("El comprobante número " + TextBox4.Text + " no contiene lineas de Detalle ")
            TextBox9.Focus()
            Exit Sub
        Else
            If TextBox13.Text = 1 Then
                If ControlLimite = 1 Then
                    Dim limiteacumulacion As Decimal
                    Dim limiteautorizado As Decimal
                    Dim cotizaciondolar As Decimal

                    cotizaciondolar = TxtMoneda1.Text
                    limiteautorizado = TxtMoneda12.Text * cotizaciondolar
                    limiteacumulacion = 0

                    If limiteacumulacion > limiteautorizado Then
                        MessageBox.Show("Este cliente supera su límite de crédito definido!!" & vbCrLf & _
                                        "Consulte con el Administrador.", Me.Text, MessageBoxButtons.OK, _
                                         MessageBoxIcon.Stop, MessageBoxDefaultButton.Button1)
                        Exit Sub
                    End If
                End If
                Panel1.Visible = False
                Grabar()

            Else
                Grabar()
            End If

        End If

    End Sub

#Region "Botones"

    Private Sub cmdCancelar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCancelar.Click
        Cancelar()

    End Sub

    Private Sub cmdEliminar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdEliminar.Click
        Eliminar()

    End Sub

    Private Sub cmdPrimero_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdPrimero.Click
        Primero()

    End Sub

    Private Sub cmdAnterior_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdAnterior.Click
        Anterior()

    End Sub

    Private Sub cmdSiguiente_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdSiguiente.Click
        Siguiente()

    End Sub

    Private Sub cmdUltimo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdUltimo.Click
        Ultimo()

    End Sub

    Private Sub Volcar2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Volcar2.Click
        txtFocus.Text = "linea"
        txtFocus.Focus()

    End Sub

    Private Sub Zoom2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Zoom2.Click
        buscar()
        TextBox9.Focus()

    End Sub

    Private Sub EliminarDetalle()

        If Linea <> 0 Then
            Dim fMensaje As New frmMensaje

            fMensaje.lblMensaje.Text = "Desea eliminar el detalle del comprobante"
            fMensaje.ShowDialog()
            If fMensaje.DialogResult = Windows.Forms.DialogResult.Yes Then

                Dim dsAux As New DataSet
                Dim aux As Integer

                aux = Linea - 1
                Linea = 0

                Try
                    detVentasPunto.Rows.Item(aux).Delete()
                Catch ex As Exception
                    Mensaje("Seleccione una linea!")
                End Try
                For aux = 0 To detVentasPunto.Rows.Count - 1
                    detVentasPunto.Rows.Item(aux)("Lin") = aux + 1
                Next
                EstadoDetalle = 0
                MakeTotales()
                If detVentasPunto.Rows.Count = 0 Then

                    GroupBox2.Enabled = True
                    GroupBox7.Enabled = True
                    TextBox6.Enabled = True

                Else
                    TextBox6.Enabled = False
                End If
                If detVentasPunto.Rows.Count <> 0 Then

                    cmdAceptaFormaCobro.Enabled = True

                Else
                    cmdAceptaFormaCobro.Enabled = False
                End If
                CalcularVuelto()

            Else
                dgDetalle.UnSelect(dgDetalle.CurrentRowIndex)
                TextBox9.Focus()
            End If
            Call limpiarDetalle()

            fMensaje.Dispose()

        End If
        If detVentasPunto.Rows.Count <> 0 Then
            dgDetalle.DataSource = myDataSet.tables("detVentasPunto")

            Dim currentCell As New DataGridCell(detVentasPunto.Rows.Count - 1, 0)
            dgDetalle.CurrentCell = currentCell
        Else

            dgDetalle.TableStyles.Clear()
            dgDetalle.DataSource = Nothing

        End If
        TextBox9.Focus()

    End Sub

    Private Sub Nuevo1_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Nuevo1.MouseMove
        Nuevo1.Visible = False
        Nuevo2.Visible = True

    End Sub

    Private Sub Nuevo2_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles Nuevo2.MouseLeave
        Nuevo1.Visible = True
        Nuevo2.Visible = False

    End Sub

    Private Sub Zoom1_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Zoom1.MouseMove
        Zoom1.Visible = False
        Zoom2.Visible = True

    End Sub

    Private Sub Zoom2_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles Zoom2.MouseLeave
        Zoom1.Visible = True
        Zoom2.Visible = False

    End Sub

    Private Sub Volcar1_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Volcar1.MouseMove
        Volcar1.Visible = False
        Volcar2.Visible = True

    End Sub

    Private Sub Volcar2_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles Volcar2.MouseLeave
        Volcar1.Visible = True
        Volcar2.Visible = False

    End Sub

    Private Sub TextBox9_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox9.GotFocus
        MoverLinea(sender, True)

    End Sub

    Private Sub TextBox10_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox10.GotFocus
        MoverLinea(sender, True)

    End Sub

    Private Sub txtmoneda3_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtMoneda3.GotFocus
        MoverLinea(sender, True)

    End Sub

    Private Sub txtmoneda4_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtMoneda4.GotFocus
        MoverLinea(sender, True)

    End Sub

    Private Sub txtmoneda5_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtMoneda5.GotFocus
        MoverLinea(sender, True)

    End Sub

    Private Sub txtmoneda6_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtMoneda6.GotFocus
        MoverLinea(sender, True)

    End Sub

    Private Sub TextBox9_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox9.LostFocus
        MoverLinea(sender, False)

    End Sub

    Private Sub TextBox10_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox10.LostFocus
        MoverLinea(sender, False)

    End Sub

    Private Sub txtmoneda3_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtMoneda3.LostFocus
        MoverLinea(sender, False)

    End Sub

    Private Sub txtmoneda4_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtMoneda4.LostFocus
        MoverLinea(sender, False)

    End Sub

    Private Sub txtmoneda5_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtMoneda5.LostFocus
        MoverLinea(sender, False)

    End Sub

    Private Sub txtmoneda6_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtMoneda6.LostFocus
        MoverLinea(sender, False)

    End Sub

    Private Sub Nuevo2_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Nuevo2.Click
        txtFocus.Text = "agregarNuevoDetalle()"
        txtFocus.Focus()

    End Sub

    Private Sub Borrar2_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Borrar2.Click
        EliminarDetalle()

    End Sub

#End Region


#Region "TextBox"

    Private Sub TextBox2_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtCliente.KeyPress
        Dim keyascii As Short = Asc(e.KeyChar)


        If InStr(Principal.StringCadena, Chr(keyascii)) = 0 Then
            keyascii = 0
        Else
            If keyascii = 13 Then
                If txtCliente.Text = "" Then
                    Mensaje("Ingrese datos del Nuevo Cliente")
                    CargarCliente()
                Else
                    TextBox7.Focus()
                End If

            End If
            If keyascii = 43 Then
                If txtCliente.Text.Trim = "" Or txtCliente.Tag Then
                    CargarCliente()
                    keyascii = 0
                End If
            End If
            If keyascii = 42 Then
                Buscar_Tabla_Ultimo("CLIENTES", "RTRIM(APELLIDO)+ ' '+ RTRIM(NOMBRE)", "CODCLIENTE", "NUMCLIENTE", "Buscar Cliente", "", "", "", "RUC", "Ruc", "", "", "", "", "", "")

                If Campo_clave_tablas = 0 Then
                    txtCliente.Tag = 0
                    txtCliente.Text = ""
                    Label19.Text = ""
                Else
                    txtCliente.Tag = Campo_clave_tablas
                    txtCliente.Text = sentFuncion.Descripcion_Tabla("NUMCLIENTE", "CLIENTES", "CODCLIENTE", Campo_clave_tablas, Principal.EmpCodigo)
                    Label19.Text = sentFuncion.Descripcion_Tabla("RTRIM(NOMBRE)+'  '+RTRIM(APELLIDO)", "CLIENTES", "CODCLIENTE", Campo_clave_tablas, Principal.EmpCodigo)
                End If
                keyascii = 0
            End If

        End If
        If keyascii = 0 Then e.Handled = True

    End Sub

    Private Sub TextBox3_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox3.KeyPress
        Dim keyascii As Short = Asc(e.KeyChar)

        If keyascii = 13 Then
            cmdAceptar.Focus()

        End If
        If keyascii = 42 Then
            buscar_tabla("TIPOCOMPROBANTE", "DESCOMPROBANTE", "CODCOMPROBANTE", "NUMTIPOCOMPRO")
            If Campo_clave_tablas = 0 Then
                TextBox3.Tag = 0
                TextBox3.Text = ""
                Label20.Text = ""
            Else
                TextBox3.Tag = Campo_clave_tablas
                TextBox3.Text = sentFuncion.Descripcion_Tabla("NUMTIPOCOMPRO", "TIPOCOMPROBANTE", "CODCOMPROBANTE", Campo_clave_tablas, Principal.EmpCodigo)
                Label20.Text = sentFuncion.Descripcion_Tabla("DESCOMPROBANTE", "TIPOCOMPROBANTE", "CODCOMPROBANTE", Campo_clave_tablas, Principal.EmpCodigo)
            End If
            e.Handled = True
        End If
        If keyascii = 0 Then e.Handled = True

    End Sub

    Private Sub TextBox4_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox4.KeyPress
        Dim keyascii As Short = Asc(e.KeyChar)

        If keyascii = 13 Then TextBox5.Focus()
        If keyascii = 0 Then e.Handled = True

    End Sub

    Private Sub TextBox5_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox5.KeyPress
        Dim keyascii As Short = Asc(e.KeyChar)

        If keyascii = 13 Then TextBox6.Focus()
        If keyascii = 0 Then e.Handled = True

    End Sub

    Private Sub TextBox6_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox6.KeyPress
        Dim keyascii As Short = Asc(e.KeyChar)

        If keyascii = 42 Then
            buscar_tabla("MONEDA", "DESMONEDA", "CODMONEDA", "NUMMONEDA")

            TextBox6.Tag = Campo_clave_tablas
            TextBox6.Text = sentFuncion.Descripcion_Tabla("NUMMONEDA", "MONEDA", "CODMONEDA", Campo_clave_tablas, Principal.EmpCodigo)
            Label21.Text = sentFuncion.Descripcion_Tabla("DESMONEDA", "MONEDA", "CODMONEDA", Campo_clave_tablas, Principal.EmpCodigo)
            e.Handled = True
        End If
        If keyascii = 13 Then txtCliente.Focus()
        If keyascii = 0 Then e.Handled = True

    End Sub

    Private Sub txtCotizacion1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda1.KeyPress
        Dim keyascii As Short = Asc(e.KeyChar)

        If keyascii = 13 Then TxtMoneda2.Focus()
        If keyascii = 0 Then e.Handled = True

    End Sub

    Private Sub TxtCotizacion2_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda2.KeyPress
        Dim keyascii As Short = Asc(e.KeyChar)

        If keyascii = 13 Then txtCliente.Focus()
        If keyascii = 0 Then e.Handled = True

    End Sub

#End Region

#Region "Detalle"

    Private Sub TextBox9_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox9.KeyPress
        Dim keyascii As Short = Asc(e.KeyChar)

        If keyascii = 42 Then
            If cmdGrabar.Enabled Then
                Buscar_Tabla_Ultimo("PRODUCTOS", "DESPRODUCTO", "CODPRODUCTO", "CODIGOBARRA", "Buscar Producto", "AND PRODUCTOACTIVO = 1", "", "", "", "", "", "", "", "", "", "")
                If Not Campo_clave_tablas = 0 Then
                    TextBox9.Tag = Campo_clave_tablas
                    TextBox9.Text = Campo_numero_tablas
                End If
            End If
            e.Handled = True
        End If
        If keyascii = 13 Then
            txtFocus.Text = "linea"
            txtFocus.Focus()
        End If
        If keyascii = 0 Then e.Handled = True

    End Sub

    Private Sub TextBox9_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox9.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox18.Focus()
            Case Keys.Down
                TxtMoneda3.Focus()
        End Select

    End Sub

    Private Sub TextBox10_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox10.KeyPress
        Dim keyascii As Short = Asc(e.KeyChar)

        If keyascii = 13 Then TxtMoneda3.Focus()
        If keyascii = 0 Then e.Handled = True

    End Sub

    Private Sub TextBox10_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox10.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox9.Focus()
            Case Keys.Down
                TxtMoneda3.Focus()
        End Select

    End Sub

    Private Sub txtmoneda3_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda3.KeyPress
        Dim keyascii As Short = Asc(e.KeyChar)

        If keyascii = 13 Then
            If TxtMoneda4.Text = "0" Then
                TxtMoneda32.Focus()
            Else
                txtFocus.Text = "linea"
                txtFocus.Focus()
            End If
        End If
        If keyascii = 0 Then e.Handled = True

    End Sub

    Private Sub txtmoneda3_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtMoneda3.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox9.Focus()
            Case Keys.Down
                TxtMoneda4.Focus()
        End Select

    End Sub

    Private Sub txtmoneda4_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda4.KeyPress
        Dim keyascii As Short = Asc(e.KeyChar)

        If keyascii = 13 Then TxtMoneda5.Focus()
        If keyascii = 0 Then e.Handled = True

    End Sub

    Private Sub txtmoneda4_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtMoneda4.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TxtMoneda3.Focus()
            Case Keys.Down
                TxtMoneda5.Focus()
        End Select

    End Sub

    Private Sub txtmoneda5_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda5.KeyPress
        Dim keyascii As Short = Asc(e.KeyChar)

        If keyascii = 13 Then TxtMoneda6.Focus()
        If keyascii = 0 Then e.Handled = True

    End Sub

    Private Sub txtmoneda6_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda6.KeyPress
        Dim keyascii As Short = Asc(e.KeyChar)

        If keyascii = 13 Then
            txtFocus.Text = "linea"
            txtFocus.Focus()
        End If
        If keyascii = 0 Then e.Handled = True

    End Sub

    Private Sub txtmoneda6_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtMoneda6.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TxtMoneda5.Focus()
            Case Keys.Down
                TextBox9.Focus()
        End Select

    End Sub


#End Region


    Private Sub TextBox2_Validated(sender As Object, e As EventArgs) Handles txtCliente.Validated
        Dim dtCliente As New DataTable

        If cmdGrabar.Enabled = True Then

            If txtCliente.Text <> "" Then
                txtCliente.Tag = sentFuncion.Validar_Tabla("CODCLIENTE", "CLIENTES", "NUMCLIENTE", txtCliente.Text.Trim, Principal.EmpCodigo)

                If txtCliente.Tag = 0 Then
                    CargarCliente()
                Else

                    Dim consulta As String = ""

                    consulta = "SELECT ISNULL(C.CODTIPOCLIENTE, 0) AS CODTIPOCLIENTE, ISNULL(C.LIMCREDITO,0) AS LIMCREDITO, " & vbNewLine &
                                            "ISNULL(C.DIASVENCIMIENTO,0) AS DIASVENCIMIENTO, ISNULL(RTRIM(C.DIRENVIO), '') AS DIRENVIO," & vbNewLine &
                                            "ISNULL(C.CODVENDEDOR, 0) AS CODVENDEDOR, ISNULL(RTRIM(V.NUMVENDEDOR), '') AS NUMVENDEDOR," & vbNewLine &
                                            "ISNULL(RTRIM(V.DESVENDEDOR), '') AS DESVENDEDOR, ISNULL(C.RUC, '') AS RUC, ISNULL(C.CODIDENTIFICACION, 0) AS CODIDENTIFICACION, " & vbNewLine &
                                            "ISNULL(RTRIM(C.DIRECCION), '') AS DIRECCION, ISNULL(CAST(C.NUMEROCASA AS VARCHAR(20)), '') AS NUMEROCASA, ISNULL(C.CODCIUDADDE, 0) AS CODCIUDADDE" & vbNewLine &
                                            "FROM CLIENTES C" & vbNewLine &
                                            "LEFT JOIN VENDEDOR V ON C.CODVENDEDOR = V.CODVENDEDOR" & vbNewLine &
                                            "WHERE C.NUMCLIENTE = '" & txtCliente.Text.Trim.Replace("'", "''") & "' AND C.CODEMPRESA = " & Principal.EmpCodigo

                    dtCliente = sentFuncion.CargarDataTable(consulta)

                    If dtCliente.Rows.Count <> 0 Then
                        tipocliente = dtCliente.Rows(0)("CODTIPOCLIENTE")


                        LimiteCredito = dtCliente.Rows(0)("LIMCREDITO")
                        diasVencimiento = dtCliente.Rows(0)("DIASVENCIMIENTO")
                        TextBox18.Text = dtCliente.Rows(0)("DIRENVIO")

                        TextBox7.Tag = dtCliente.Rows(0)("CODVENDEDOR")
                        TextBox7.Text = dtCliente.Rows(0)("NUMVENDEDOR")
                        Label29.Text = dtCliente.Rows(0)("DESVENDEDOR")

                        If dtCliente.Rows(0)("DIRECCION") = "" Then
                            Mensaje("Cliente no tiene direccion, favor registre una")
                            CargarCliente()

                            Exit Sub
                        Else
                            TextBox18.Text = dtCliente.Rows(0)("DIRECCION")
                        End If

                        If dtCliente.Rows(0)("NUMEROCASA") = "" Then
                            Mensaje("Cliente no tiene número de casa, favor registre una")
                            CargarCliente()

                            Exit Sub
                        End If

                        If dtCliente.Rows(0)("CODCIUDADDE") = 0 Then
                            Mensaje("Cliente no tiene una ciudad, favor registre una")
                            CargarCliente()

                            Exit Sub
                        End If

                    End If

                    dtCliente.Dispose()
                    minimafecha = ""
                    ValidarRUC(dtCliente.Rows(0)("RUC"), dtCliente.Rows(0)("CODIDENTIFICACION"))

                    Dim servicio As New Ws

                    servicio._consultaruc(txtCliente, cmdGrabar, WinPopup1, 0)

                    Label19.Text = sentFuncion.Descripcion_Tabla("rtrim(nombre) + ' ' + rtrim(apellido)", "CLIENTES", "CODCLIENTE", txtCliente.Tag, Principal.EmpCodigo)
                    If TextBox13.Text = 1 Then
                        If minimafecha <> "" Then
                            Dim dias As Long
                            dias = DateDiff(DateInterval.Day, CDate(minimafecha), CDate(TextBox5.Text))

                            If dias > VencimientoFactura Then
                                Mensaje("El cliente tiene facturas pendientes de pago mayores a " & VencimientoFactura & " días!!!")
                            End If
                        End If
                    End If
                End If
            Else

                txtCliente.Tag = 0
                txtCliente.Text = ""
                Label19.Text = ""

            End If
            codCliente = txtCliente.Tag
            Cliente = Label19.Text

        End If
    End Sub


End Class
End Namespace

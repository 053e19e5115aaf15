Imports Funcion.sentFuncion
Imports BD.Enlace
Imports Conta.TextConta
Imports System.Data.SqlClient

Namespace Stock
Partial Public Class EntregaMercaderiaRemisionCOPIA2
    Inherits System.Windows.Forms.Form

    Sub CargarDetalleComprobanteTransf()
        Call limpiarDetalle()
        myDataSet = New DataSet
        dr = sentEntregaMercaderiaManualDE.drDetalleTransferencias2(Val(TextBox1.Text), venta)

        Call MakeTable()
        Call MakeTableDetVenta()
       

        Try
            While dr.Read
                Dim iva10Det As Decimal
                Dim iva5Det As Decimal
                Dim ivaDet As Decimal
                Dim totalDet As Decimal

                TextBox9.Tag = dr.Item("CODPRODUCTO")
                TextBox9.Text = dr.Item("CODIGOBARRA")
                TextBox10.Text = dr.Item("DESPRODUCTO")
                TextBox12.Text = dr.Item("CODENTREGA")
                Dim nrocod As String = Descripcion_Tabla("CodProducto", "PRODUCTOS", "CODIGOBARRA", Me.TextBox9.Text, Principal.EmpCodigo, True)
                TxtMoneda3.Text = dr.Item("CANTIDADTRANFERENCIA")
                TxtMoneda2.Text = dr.Item("CANTIDADENTREGA")
                TxtMoneda4.Text = sentEntregaMercaderiaManualDE.Entrega_Transferenciaas(nrocod, Me.TextBox1.Text, venta)

                TxtMoneda3.TextoSQL(TxtMoneda3.Text)
                TxtMoneda2.TextoSQL(TxtMoneda2.Text)
                TxtMoneda4.TextoSQL(TxtMoneda4.Text)
                TxtMoneda13.TextoSQL("0")

                If TxtMoneda3.Text.Length = 0 Then TxtMoneda3.Text = 0
                Dim nro_enviando As Decimal = TxtMoneda3.Text - TxtMoneda2.Text

                Call MakeDataSet(0)
                Call limpiarDetalle()
            End While
        Finally
            dr.Close()
            Call MakeDataStyle()
            Call MakeDataStyleDetVentas()

            Try
                MakeDataStyle()
                Me.dgDetalle.DataSource = detEntrega
                Me.dgDetalle.CurrentRowIndex = detEntrega.Rows.Count - 1
            Catch ex As Exception
                MsgBox(ex.ToString)
            End Try
        End Try
    End Sub
    Sub CargarDetalle()
        Call limpiarDetalle()
        myDataSet = New DataSet
        dr = sentEntregaMercaderiaManualDE.drDetalleVentas(Val(TextBox29.Tag), Val(TextBox1.Text), venta)
        Call MakeTable()
        Call MakeTableDetVenta()
        Dim ivaDet As Decimal
        Dim iva10Det As Decimal
        Dim iva5Det As Decimal

        Try
            While dr.Read
                TextBox9.Tag = dr.Item("CODPRODUCTO")
                TextBox9.Text = dr.Item("CODIGOBARRA")
                TextBox10.Text = dr.Item("DESPRODUCTO")
                TextBox12.Text = dr.Item("CODENTREGA")
                Dim nrocod As String = Descripcion_Tabla("CodProducto", "PRODUCTOS", "CODIGOBARRA", Me.TextBox9.Text, Principal.EmpCodigo, True)
                TxtMoneda3.Text = dr.Item("CANTIDADVENTA")
                TxtMoneda2.Text = dr.Item("CANTIDADENTREGA22")
                TxtMoneda4.Text = sentEntregaMercaderiaManualDE.Entrega_Ventas(nrocod, Me.TextBox1.Text, venta)

                TxtMoneda3.TextoSQL(TxtMoneda3.Text)
                TxtMoneda2.TextoSQL(TxtMoneda2.Text)
                TxtMoneda4.TextoSQL(TxtMoneda4.Text)
                TxtMoneda13.TextoSQL("0")

                Call MakeDataSet(0)
                Call limpiarDetalle()
            End While

        Finally
            dr.Close()
            Call MakeDataStyle()
            Call MakeDataStyleDetVentas()

            Try
                If detEntrega.Rows.Count <> 0 Then
                    Me.dgDetalle.DataSource = myDataSet.tables("detEntrega")
                Else
                    Me.dgDetalle.TableStyles.Clear()
                    Me.dgDetalle.DataSource = Nothing
                End If
                If detEntregaDetVentas.Rows.Count <> 0 Then
                    Me.dgDetVentas.DataSource = myDataSet.tables("detEntregaDetVentas")
                Else
                    Me.dgDetVentas.TableStyles.Clear()
                    Me.dgDetVentas.DataSource = Nothing
                End If
            Catch ex As Exception
                MsgBox(ex.ToString)
            End Try
        End Try

    End Sub
    Sub CargarDetalletransf()
        Call limpiarDetalle()
        myDataSet = New DataSet
        dr = sentEntregaMercaderiaManualDE.drDetalleTransf(Val(TextBox29.Tag), Val(TextBox1.Text), venta)
        Call MakeTable()
        Call MakeTableDetVenta()
        Dim ivaDet As Decimal
        Dim iva10Det As Decimal
        Dim iva5Det As Decimal

        Try
            While dr.Read
                TextBox9.Tag = dr.Item("CODPRODUCTO")
                TextBox9.Text = dr.Item("CODIGOBARRA")
                TextBox10.Text = dr.Item("DESPRODUCTO")
                TextBox12.Text = dr.Item("CODENTREGA")
                Dim nrocod As String = Descripcion_Tabla("CodProducto", "PRODUCTOS", "CODIGOBARRA", Me.TextBox9.Text, Principal.EmpCodigo, True)
                TxtMoneda3.Text = dr.Item("CANTIDADVENTA")
                TxtMoneda2.Text = dr.Item("CANTIDADENTREGA22")
                TxtMoneda4.Text = sentEntregaMercaderiaManualDE.Entrega_Transferenciaas(nrocod, Me.TextBox1.Text, venta)

                TxtMoneda3.TextoSQL(TxtMoneda3.Text)
                TxtMoneda2.TextoSQL(TxtMoneda2.Text)
                TxtMoneda4.TextoSQL(TxtMoneda4.Text)
                TxtMoneda13.TextoSQL("0")

                Call MakeDataSet(0)
                Call limpiarDetalle()
            End While

        Finally
            dr.Close()
            Call MakeDataStyle()
            Call MakeDataStyleDetVentas()

            Try
                If detEntrega.Rows.Count <> 0 Then
                    Me.dgDetalle.DataSource = myDataSet.tables("detEntrega")
                Else
                    Me.dgDetalle.TableStyles.Clear()
                    Me.dgDetalle.DataSource = Nothing
                End If
                If detEntregaDetVentas.Rows.Count <> 0 Then
                    Me.dgDetVentas.DataSource = myDataSet.tables("detEntregaDetVentas")
                Else
                    Me.dgDetVentas.TableStyles.Clear()
                    Me.dgDetVentas.DataSource = Nothing
                End If
            Catch ex As Exception
                MsgBox(ex.ToString)
            End Try
        End Try

    End Sub
    Sub CargarDetalleVenta()
        Call limpiarDetalleEnt()
        myDataSet = New DataSet
        dr = sentEntregaMercaderia.drTotalVentas(Principal.EmpCodigo, TextBox1.Text, TextBox25.Tag)
        Call MakeTableDetEntregas()

        Try
            While dr.Read
                TextBox28.Text = dr.Item("CODENTREGA")

                TextBox27.Text = dr.Item("DESSUCURSAL")
                TextBox27.Tag = dr.Item("CODSUCURSAL")
                TextBox26.Text = dr.Item("FECHAENTREGA")
                TextBox34.Text = dr.Item("NUMREMISION")

                Dim stranuer As String
                stranuer = dr.Item("CANTIDAD")
                TxtMoneda9.Text = stranuer.Replace(".", ",")

                TextBox36.Text = dr.Item("NUMREPARTO")

                Call MakeDataSetDetVenta()
                Call limpiarDetalleEntrega()
            End While
        Finally
            dr.Close()
            Call MakeDataStyleDetEntrega()
            Try
                If DetEntregaVentas.Rows.Count <> 0 Then
                    Me.dgDetEntregas.DataSource = myDataSet.tables("DetEntregaVentas")
                Else
                    Me.dgDetEntregas.TableStyles.Clear()
                    Me.dgDetEntregas.DataSource = Nothing
                End If
            Catch ex As Exception
                MsgBox(ex.ToString)
            End Try
        End Try
    End Sub
    Private Sub cmdNuevo_Click(sender As Object, e As EventArgs)
        TextBox3.ReadOnly = False
        TextBox4.ReadOnly = False
        TextBox5.ReadOnly = False
        Call nuevo2()
    End Sub
    Sub traerdatosempresa()
        Dim nrocomp As Integer

        Try
            'Un select de cuanto hay slo para verificar la existencia del documento
            nrocomp = Validar_Tabla("CODCOMPROBANTE", "TIPOCOMPROBANTE", "NUMTIPOCOMPRO", "CON", Principal.EmpCodigo, True)

            If nrocomp = 0 Then
                Call Mensaje("No existe el tipo de comprobante " & TextBox3.Text & " para la secuencia !!!")
                TextBox3.Tag = 0
                TextBox3.Text = ""
                TextBox3.Focus()
            End If

            dr = sentdetpc.Ultimo(nrocomp, Principal.IpMaquina, Principal.EmpCodigo, Principal.SucCodigo)
            Try
                Do While dr.Read
                    Timbrado = dr.Item("NROTIMBRADO")
                    iniciovigencia = dr.Item("FECHAVALIDEZINICIO")
                    finvigencia = dr.Item("FECHAVALIDEZFIN")
                Loop
            Catch ex As Exception
            Finally
                dr.Close()
            End Try

        Catch ex As Exception
        End Try

    End Sub
    Private Sub cmdGrabar_Click(sender As Object, e As EventArgs) Handles cmdGrabar.Click
        Call Grabar()
    End Sub
    Private Sub cmdCancelar_Click(sender As Object, e As EventArgs) Handles cmdCancelar.Click
        Cancelar()
    End Sub
    Private Sub cmdEliminar_Click(sender As Object, e As EventArgs) Handles cmdEliminar.Click
        RadioButton1.Checked = False
        Eliminar()
    End Sub
    Private Sub cmdPrimero_Click(sender As Object, e As EventArgs) Handles cmdPrimero.Click
        Primero()
    End Sub
    Private Sub cmdAnterior_Click(sender As Object, e As EventArgs) Handles cmdAnterior.Click
        Anterior()
    End Sub
    Private Sub cmdSiguiente_Click(sender As Object, e As EventArgs) Handles cmdSiguiente.Click
        Siguiente()
    End Sub
    Private Sub cmdUltimo_Click(sender As Object, e As EventArgs) Handles cmdUltimo.Click
        Ultimo()
    End Sub
    Private Sub Volcar2_Click(sender As Object, e As EventArgs)
        txtFocus.Text = "linea"
        txtFocus.Focus()
    End Sub
    Private Sub Volcar1_MouseMove(sender As Object, e As MouseEventArgs)
        Volcar1.Visible = False
        Volcar2.Visible = True
    End Sub
    Private Sub Volcar2_MouseLeave(sender As Object, e As EventArgs)
        Volcar1.Visible = True
        Volcar2.Visible = False
    End Sub
    Private Sub TextBox9_GotFocus(sender As Object, e As EventArgs)
        MoverLinea(sender, True)
    End Sub
    Private Sub TextBox10_GotFocus(sender As Object, e As EventArgs)
        MoverLinea(sender, True)
    End Sub
    Private Sub txtmoneda3_GotFocus(sender As Object, e As EventArgs) Handles TxtMoneda3.GotFocus

        MoverLinea(sender, True)
    End Sub
    Private Sub txtmoneda4_GotFocus(sender As Object, e As EventArgs) Handles TxtMoneda4.GotFocus

        MoverLinea(sender, True)
    End Sub
    Private Sub TextBox9_LostFocus(sender As Object, e As EventArgs)
        MoverLinea(sender, False)
    End Sub
    Private Sub TextBox10_LostFocus(sender As Object, e As EventArgs)
        MoverLinea(sender, False)
    End Sub
    Private Sub txtmoneda3_LostFocus(sender As Object, e As EventArgs) Handles TxtMoneda3.LostFocus
        MoverLinea(sender, False)
    End Sub
    Private Sub txtmoneda4_LostFocus(sender As Object, e As EventArgs) Handles TxtMoneda4.LostFocus
        MoverLinea(sender, False)
    End Sub
    Private Sub Borrar2_Click(sender As Object, e As EventArgs)
    End Sub
    Sub DecimalMoneda()
        decimales = Descripcion_Tabla("DECIMALES", "MONEDA", "NUMMONEDA", Me.TextBox11.Text, Principal.EmpCodigo, True)

        If decimales = 0 Then
            Me.canDecimales = 0
        Else
            Me.canDecimales = Principal.CANDECIMALESIMPORTE
        End If
    End Sub
    Private Sub dgDetalle_MouseUp(sender As Object, e As MouseEventArgs)
        Try
            Dim grJnGrilla As DataGrid = sender
            Dim htTest As DataGrid.HitTestInfo = grJnGrilla.HitTest(e.X, e.Y)
            Me.Linea = dgDetalle.Item(htTest.Row, 0)
            dgDetalle.Select(htTest.Row)
            Call CargarLinea()
            TxtMoneda13.Focus()
        Catch
        Finally
        End Try
    End Sub
    Private Sub DehabilitarPaneles()
        GroupBox1.Enabled = False
        Panel2.Enabled = False
    End Sub
    Private Sub HabilitarPaneles()
        GroupBox1.Enabled = True
        Panel2.Enabled = True
    End Sub
    Private Sub TextBox3_KeyDown(sender As Object, e As KeyEventArgs)
        Select Case e.KeyCode
            Case Keys.Up
                TextBox3.Focus()
            Case Keys.Down
                TextBox4.Focus()
        End Select
    End Sub
    Private Sub TextBox4_KeyDown(sender As Object, e As KeyEventArgs) Handles TextBox4.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox3.Focus()
            Case Keys.Down
                TextBox5.Focus()
        End Select
    End Sub
    Private Sub TextBox5_KeyDown(sender As Object, e As KeyEventArgs) Handles TextBox5.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox4.Focus()
            Case Keys.Down
                TextBox6.Focus()
        End Select
    End Sub
    Private Sub TextBox6_KeyDown(sender As Object, e As KeyEventArgs)
        Select Case e.KeyCode
            Case Keys.Up
                TextBox4.Focus()

            Case Keys.Down
                TextBox29.Focus()
        End Select
    End Sub
    Private Sub TextBox17_KeyDown(sender As Object, e As KeyEventArgs) Handles TextBox17.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
            Case Keys.Down
                TextBox2.Focus()
        End Select
    End Sub
    Private Sub TextBox29_KeyDown(sender As Object, e As KeyEventArgs) Handles TextBox29.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox6.Focus()
            Case Keys.Down
                TextBox30.Focus()
        End Select
    End Sub
    Private Sub TextBox30_KeyDown(sender As Object, e As KeyEventArgs) Handles TextBox30.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox29.Focus()
            Case Keys.Down
                TextBox31.Focus()
        End Select
    End Sub
    Private Sub TextBox31_KeyDown(sender As Object, e As KeyEventArgs) Handles TextBox31.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox30.Focus()
            Case Keys.Down
                TextBox32.Focus()
        End Select
    End Sub
    Private Sub TextBox32_KeyDown(sender As Object, e As KeyEventArgs) Handles TextBox32.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox31.Focus()
            Case Keys.Down
                TextBox33.Focus()
        End Select
    End Sub
    Private Sub TextBox33_KeyDown(sender As Object, e As KeyEventArgs) Handles TextBox33.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox32.Focus()
            Case Keys.Down
                TextBox37.Focus()
        End Select
    End Sub
    Private Sub TextBox37_KeyDown(sender As Object, e As KeyEventArgs) Handles TextBox37.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox33.Focus()
            Case Keys.Down
                TextBox40.Focus()
                e.Handled = True
        End Select
    End Sub
    Private Sub TextBox38_KeyDown(sender As Object, e As KeyEventArgs) Handles TextBox38.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox37.Focus()
                e.Handled = True
            Case Keys.Down
                TextBox39.Focus()
                e.Handled = True

        End Select
    End Sub
    Private Sub TextBox9_KeyDown(sender As Object, e As KeyEventArgs)
        Select Case e.KeyCode
            Case Keys.Down
                TxtMoneda13.Focus()
                e.Handled = True
            Case Keys.Up

                TxtMoneda13.Focus()
                e.Handled = True
        End Select
    End Sub
    Private Sub TxtMoneda4_KeyDown(sender As Object, e As KeyEventArgs) Handles TxtMoneda4.KeyDown


    End Sub
    Private Sub TxtMoneda13_KeyDown(sender As Object, e As KeyEventArgs) Handles TxtMoneda13.KeyDown
        Select Case e.KeyCode
            Case Keys.Down
                TextBox9.Focus()
                e.Handled = True
            Case Keys.Up
                TextBox9.Focus()
                e.Handled = True
        End Select
    End Sub
    Private Sub dgDetalle_KeyDown(sender As Object, e As KeyEventArgs)
    End Sub
    Private Sub TextBox3_KeyPress(sender As Object, e As KeyPressEventArgs)
        Dim keyAscii As Short = Asc(e.KeyChar)
        If InStr(Principal.StringCadena, Chr(keyAscii)) = 0 Then
            keyAscii = 0
        Else
            If keyAscii = 13 Then
                TextBox4.Focus()
            End If
        End If

        If keyAscii = 42 Then
            Buscar_Tabla_Ultimo("TIPOCOMPROBANTE", "DESCOMPROBANTE", "CODCOMPROBANTE", "NUMTIPOCOMPRO", "Comprobante", "(CODCOMPROBANTE IN (SELECT DISTINCT CODCOMPROBANTE FROM VENTAS) OR CODCOMPROBANTE IN (SELECT DISTINCT CODCOMPROBANTE FROM TRANFERENCIA)) AND " & Principal.EmpCodigo & " = ", "", "", "", "", "", "", "", "", "", "")
            If Not Campo_clave_tablas = 0 Then
                TextBox3.Tag = Campo_clave_tablas
                TextBox3.Text = Campo_numero_tablas
            End If
            keyAscii = 0
        End If
        If keyAscii = 0 Then
            e.Handled = True
        End If

    End Sub
    Private Sub TextBox4_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TextBox4.KeyPress
        Dim keyAscii As Short = Asc(e.KeyChar)
        If keyAscii = 13 Then
            TextBox35.Focus()
        End If


        If keyAscii = 42 Then
            Dim dsVentas As New DataSet

            If venta = 1 Then
                Buscar_Tabla_Ultimo("VENTAS V INNER JOIN TIPOCOMPROBANTE TC ON V.CODCOMPROBANTE = TC.CODCOMPROBANTE INNER JOIN CLIENTES C ON V.CODCLIENTE = C.CODCLIENTE",
                          "CONVERT(VARCHAR(10), V.FECHAVENTA, 103)", "V.CODVENTA", "V.NUMVENTA", "Buscar Venta", "V.ESTADO =0 AND V.CODCOMPROBANTE = " & TextBox3.Tag & " AND YEAR(FECHAVENTA)>=2023 AND V.CODEMPRESA = ",
                          "", "",
                          "TC.NUMTIPOCOMPRO",
                          "Tipo Comprobante",
                          "RTRIM(C.APELLIDO)",
                          "Cliente",
                          "ISNULL(C.RUC,'')",
                          "RUC",
                          "ISNULL(C.NUMCEDULA,'')",
                          "Cédula")
            ElseIf transf = 1 Then
                Buscar_Tabla2("TRANFERENCIA T INNER JOIN SUCURSAL SO ON SO.CODSUCURSAL = T.CODSUCURSAL  " &
 "INNER JOIN SUCURSAL SD ON SD.CODSUCURSAL = T.SUCURSALDESTINO  " &
 "INNER JOIN TIPOCOMPROBANTE TC ON TC.CODCOMPROBANTE = T.CODCOMPROBANTE", "CONVERT(VARCHAR(10), T.FECHATRANSFERENCIA, 103)", "T.CODTRANSFERENCIA", "RTRIM(T.NUMTRANSFERENCIA)", "Buscar Transferencia", "YEAR(T.FECHATRANSFERENCIA)>=2018 AND t.CODEMPRESA =", "", "", "SO.DESSUCURSAL", "Sucursal Salida", "SD.DESSUCURSAL", "Sucursal Destino", "", "", "", "", "")
            End If

            If Not Campo_clave_tablas = "0" Then
                TextBox4.Tag = Campo_clave_tablas
                If venta = 1 Then
                    TextBox4.Text = Descripcion_Tabla("RTRIM(NUMVENTA)", "VENTAS", "CODVENTA", TextBox4.Tag, Principal.EmpCodigo, True)
                    TextBox5.Text = Descripcion_Tabla("CONVERT(VARCHAR(10), FECHAVENTA, 103)", "VENTAS", "CODVENTA", TextBox4.Tag, Principal.EmpCodigo, True)
                ElseIf transf = 1 Then
                    TextBox4.Text = Descripcion_Tabla("RTRIM(NUMTRANSFERENCIA)", "TRANFERENCIA", "CODTRANSFERENCIA", TextBox4.Tag, Principal.EmpCodigo, True)
                    TextBox5.Text = Descripcion_Tabla("CONVERT(VARCHAR(10), FECHATRANSFERENCIA, 103)", "TRANFERENCIA", "CODTRANSFERENCIA", TextBox4.Tag, Principal.EmpCodigo, True)
                End If

            End If
            keyAscii = 0
        End If
        If keyAscii = 0 Then e.Handled = True

    End Sub
    Private Sub TextBox5_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TextBox5.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        If KeyAscii >= 48 And KeyAscii <= 57 And (Me.TextBox5.Text.Length = 2 Or Me.TextBox5.Text.Length = 5) Then
            Me.TextBox5.AppendText("/")
        End If
        If KeyAscii = 13 Then
            TextBox6.Focus()
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub
    Private Sub TextBox6_KeyPress(sender As Object, e As KeyPressEventArgs)
        Dim keyAscii As Short = Asc(e.KeyChar)

        If InStr(Principal.StringCadena, Chr(keyAscii)) = 0 Then
            keyAscii = 0
        Else
            If keyAscii = 13 Then
                TextBox35.Focus()
            End If
        End If
        If keyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

End Class
End Namespace

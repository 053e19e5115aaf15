Option Compare Text
Imports System.Math
Namespace stock
Partial Public Class OrdenPreparacion
    Inherits System.Windows.Forms.Form

    Sub CargarDetalleVenta()
        limpiarDetalleEnt()
        myDataSet = New DataSet
        dr = sentOrdenPreparacion.drTotalOrdenPreparacion(EmpCodigo, CLng(Me.TextBox1.Text), CLng(Me.TextBox25.Tag))
        MakeTableDetEntregas()
        Try
            While dr.Read
                Me.TextBox28.Text = dr.Item("CODPREPARADA")
                Me.TextBox27.Text = dr.Item("NUMSUCURSAL") + " - " + dr.Item("DESSUCURSAL")
                Me.TextBox27.Tag = dr.Item("CODSUCURSAL")
                Me.TextBox26.Text = dr.Item("FECHAORPREPARACION")
                Me.TextBox34.Text = dr.Item("NUMORPREPARACION")
                Me.TxtMoneda9.Text = dr.Item("CANTIDADVENTA") : Me.TxtMoneda9.TextoSQL(Me.TxtMoneda9.Text)
                Me.TxtMoneda17.Text = dr.Item("CANTIDADPREPARADA") : Me.TxtMoneda17.TextoSQL(Me.TxtMoneda17.Text)
                Me.TxtMoneda18.Text = dr.Item("CANTIDADAPREPARAR") : Me.TxtMoneda18.TextoSQL(Me.TxtMoneda18.Text)
                MakeDataSetDetVenta()
                limpiarDetalleEntrega()
            End While
        Finally
            dr.Close()
            MakeDataStyleDetEntrega()
            Try
                If DetEntregaVentas.Rows.Count <> 0 Then
                    Me.dgDetEntregas.DataSource = myDataSet.Tables("DetEntregaVentas")
                Else
                    Me.dgDetEntregas.TableStyles.Clear()
                    Me.dgDetEntregas.DataSource = Nothing
                End If
            Catch ex As Exception
                MsgBox(ex.ToString)
            End Try
        End Try
    End Sub

    Private Sub cmdTotal_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Dim codventa As Long
        EntregaTotal()
        codventa = sentFuncion.Maximo("CODVENTA", "VENTASENTREGA")
        TextBox3.Tag = sentFuncion.Validar_Tabla("CODCOMPROBANTE", "VENTAS", "CODVENTA", codventa, EmpCodigo, True)
        TextBox3.Text = sentFuncion.Descripcion_Tabla("NUMTIPOCOMPRO", "TIPOCOMPROBANTE", "CODCOMPROBANTE", CStr(TextBox3.Tag), EmpCodigo, True)
        Me.Label20.Text = sentFuncion.Descripcion_Tabla("DESCOMPROBANTE", "TIPOCOMPROBANTE", "CODCOMPROBANTE", CStr(TextBox3.Tag), EmpCodigo, True)
        TextBox3.Focus()
    End Sub

    Private Sub cmdGrabar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdGrabar.Click
        Grabar()
    End Sub

    Private Sub cmdCancelar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCancelar.Click
        Cancelar()
    End Sub

    Private Sub cmdEliminar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdEliminar.Click
        EliminarSolo()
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

    Private Sub btnVolcar2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnVolcar2.Click
        Me.txtFocus.Text = "linea"
        txtFocus.Focus()

    End Sub

    Private Sub Volcar2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Volcar2.Click
        Me.txtFocus.Text = "linea"
        txtFocus.Focus()

    End Sub

    Private Sub Volcar1_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Volcar1.MouseMove
        Me.Volcar1.Visible = False
        Me.Volcar2.Visible = False
    End Sub

    Private Sub Volcar2_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles Volcar2.MouseLeave
        Me.Volcar1.Visible = False
        Me.Volcar2.Visible = False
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

    Private Sub Borrar2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)

    End Sub

    Private Sub TextBox3_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox3.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If InStr(StringCadena, Chr(KeyAscii), CompareMethod.Text) = 0 Then
            KeyAscii = 0
        Else
            If KeyAscii = 13 Then
                Me.TextBox4.Focus()
            End If
        End If
        If KeyAscii = 42 Then

            MdBuscador.Buscar_Tabla_Ultimo("TIPOCOMPROBANTE", "DESCOMPROBANTE", "CODCOMPROBANTE", "NUMTIPOCOMPRO",
                     "Comprobante", "", "", "", "", "", "", "", "", "", "", "", "", "")
            If MdBuscador.Campo_clave_tablas <> 0 Then
                Me.TextBox3.Tag = MdBuscador.Campo_clave_tablas
                Me.TextBox3.Text = MdBuscador.Campo_numero_tablas
            End If
            KeyAscii = 0
        End If
        If KeyAscii = 0 Then
            e.Handled = True

        End If
    End Sub

    Private Sub TextBox4_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox4.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))

        If KeyAscii = 13 Then
            Me.TextBox5.Focus()
        End If
        If KeyAscii = 42 Then
            Dim ConX As New DataSet
            MdBuscador.Buscar_Tabla_Ultimo("VENTAS", "CONVERT(VARCHAR(10),FECHAVENTA,103)", "CODVENTA", "(RTRIM(NUMVENTA) + ' - ' + CASE MODALIDADPAGO WHEN 0 THEN 'CONTADO' WHEN 1 THEN 'CREDITO' END)",
                                            "Ventas", "", "", "", "", "", "", "", "", "", "", "", "", "")
            If MdBuscador.Campo_clave_tablas = "0" Then
            Else
                Me.TextBox4.Tag = MdBuscador.Campo_clave_tablas
                Me.TextBox4.Text = sentFuncion.Descripcion_Tabla("RTRIM(NUMVENTA)", "VENTAS", "CODVENTA", CStr(TextBox4.Tag), EmpCodigo, True)
            End If
            KeyAscii = 0
        End If

        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TextBox5_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox5.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If KeyAscii >= 48 And KeyAscii <= 57 Then
            If Me.TextBox5.Text.Length = 2 Or Me.TextBox5.Text.Length = 5 Then
                Me.TextBox5.AppendText("/")
            End If
        End If
        If KeyAscii = 13 Then
            Me.TextBox35.Focus()
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TextBox35_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox35.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If InStr(StringCadena, Chr(KeyAscii), CompareMethod.Text) = 0 Then
            KeyAscii = 0
        Else
            If KeyAscii = 13 Then
                Me.TextBox29.Focus()
            End If
        End If
        If KeyAscii = 42 Then

            MdBuscador.Buscar_Tabla_Ultimo("TIPOCOMPROBANTE", "DESCOMPROBANTE", "CODCOMPROBANTE", "NUMTIPOCOMPRO",
                     "Comprobante", "", "", "", "", "", "", "", "", "", "", "", "", "")
            If MdBuscador.Campo_clave_tablas <> 0 Then
                Me.TextBox35.Tag = MdBuscador.Campo_clave_tablas
                Me.TextBox35.Text = MdBuscador.Campo_numero_tablas
            End If
            KeyAscii = 0
        End If
        If KeyAscii = 0 Then
            e.Handled = True

        End If
    End Sub

    Private Sub TextBox29_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox29.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        Dim Cadena As String = "0123456789" + CStr(Chr(Keys.Back)) + CStr(Chr(13)) + " "
        If InStr(Cadena, Chr(KeyAscii), CompareMethod.Text) = 0 Then
            KeyAscii = 0
        Else
            If KeyAscii = 13 Then
                Me.TextBox30.Focus()
            End If
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TextBox30_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox30.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If KeyAscii >= 48 And KeyAscii <= 57 Then
            If Me.TextBox30.Text.Length = 2 Or Me.TextBox30.Text.Length = 5 Then
                Me.TextBox30.AppendText("/")
            End If
        End If
        If KeyAscii = 13 Then
            Me.TextBox32.Focus()
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TextBox32_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox32.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If InStr(StringCadena, Chr(KeyAscii), CompareMethod.Text) = 0 Then
            KeyAscii = 0
        Else
            If KeyAscii = 13 Then
                Me.TextBox9.Focus()
            End If
        End If
        If KeyAscii = 42 Then

            MdBuscador.Buscar_Tabla_Ultimo("PC inner join SUCURSAL S on PC.CODSUCURSAL = S.CODSUCURSAL inner join DETPC D on D.IP = PC.IP and D.CODSUCURSAL = S.CODSUCURSAL",
                                           "rtrim(PC.NOMBRE) + ' ' + rtrim(PC.DESCRIPCION)", "S.CODSUCURSAL",
                                           "rtrim(PC.IP)", "Punto de Preparación",
                                           "D.CODCOMPROBANTE in(select CODCOMPROBANTE from TIPOCOMPROBANTE where NUMTIPOCOMPRO = '" & TextBox35.Text.Trim.Replace("'", "''") & "') --",
                                           "", "", "S.DESSUCURSAL", "Sucursal PC", "", "", "", "", "", "", "", "")
            If MdBuscador.Campo_clave_tablas <> 0 Then
                Me.TextBox32.Tag = MdBuscador.Campo_clave_tablas
                Me.TextBox32.Text = MdBuscador.Campo_numero_tablas
                Me.Label53.Text = MdBuscador.Campo_descripcion_tablas
            End If
            KeyAscii = 0
        End If
        If KeyAscii = 0 Then
            e.Handled = True

        End If
    End Sub

    Private Sub CheckBox1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles CheckBox1.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If KeyAscii = 13 Then
            If CheckBox1.Checked = False Then
                TextBox9.Focus()
            Else
                Me.cmdGrabar.Focus()
            End If
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If


    End Sub

    Private Sub TextBox9_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox9.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If KeyAscii = Keys.Enter Then
            TxtMoneda13.Focus()
        End If

        If KeyAscii = 0 Then
            e.Handled = True
        End If

    End Sub

    Private Sub TxtMoneda13_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda13.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If KeyAscii = 13 Then
            btnVolcar2.Focus()
        End If

        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TxtMoneda2_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If KeyAscii = 13 Then
            Me.TxtMoneda13.Focus()
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If

    End Sub

    Private Sub txtmoneda3_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda3.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If KeyAscii = 13 Then
            Me.TxtMoneda13.Focus()
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If

    End Sub

    Private Sub TxtMoneda4_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda4.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If KeyAscii = 13 Then
            Me.TxtMoneda13.Focus()
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If

    End Sub

    Private Sub TxtMoneda11_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda11.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If KeyAscii = 13 Then
            Me.TxtMoneda13.Focus()
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TxtMoneda2_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs)
        Select Case e.KeyCode
            Case Keys.Up
                TextBox9.Focus()
            Case Keys.Down
                TxtMoneda13.Focus()
        End Select
    End Sub

    Private Sub TxtMoneda3_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtMoneda3.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox9.Focus()
            Case Keys.Down
                TxtMoneda13.Focus()
        End Select
    End Sub

    Private Sub txtmoneda4_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtMoneda4.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox9.Focus()
            Case Keys.Down
                TxtMoneda13.Focus()
        End Select
    End Sub

    Private Sub TxtMoneda11_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtMoneda11.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox9.Focus()
            Case Keys.Down
                TxtMoneda13.Focus()
        End Select
    End Sub


    Private Sub TxtMoneda13_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtMoneda13.Validated
        Dim cantidad As Decimal

        If Me.TxtMoneda13.Text = "" Then
            Me.TxtMoneda13.Text = CStr(0)
        End If
        Dim cantidadordenprep = CDec(Me.TxtMoneda3.Text)
        Dim cantidadVentas = CDec(Me.TxtMoneda11.Text)
        Dim cantidadAfacturar = CDec(Me.TxtMoneda13.Text)
        Dim CantidadPreparada = CDec(Me.TxtMoneda2.Text)
        Dim CantidadEntregada = CDec(Me.TxtMoneda4.Text)
        Dim CantidadOrdenar = CDec(Me.TxtMoneda12.Text)
        Dim existencia = CDec(Me.TxtMoneda19.Text)
        CODUSUARIODEP = UsuCodigo

        Dim eliminarcantidadAdescontar As Decimal
        Dim cantidadfinal As Decimal
        Dim existenciatotal2 = sentVentas.ExistenciaTotalProducto(CLng(Me.TextBox9.Tag), EmpCodigo)

        If CantidadOrdenar = 0 Then
            If cantidadAfacturar < 0 Then
                eliminarcantidadAdescontar = cantidadAfacturar * -1
                cantidadfinal = existencia - eliminarcantidadAdescontar

                If cantidadfinal < 0 Then
                    Mensaje("No se puede descontar")
                    Me.TxtMoneda13.Focus()
                    Exit Sub
                End If

            End If
        End If

        If CDec(Me.TxtMoneda13.Text) > CDec(Me.TxtMoneda12.Text) Then
            Mensaje("Debe ingresar una cantidad que no supere lo pendiente a ordenar.")
            Me.TxtMoneda13.Focus()
            Exit Sub
        End If
        If CDec(Me.TxtMoneda13.Text) > CDec(Me.TxtMoneda4.Text) Then
            Mensaje("Debe ingresar una cantidad que no supere la entrega.")
            Me.TxtMoneda13.Focus()
            Exit Sub
        End If
        If CDec(Me.TxtMoneda13.Text) > CDec(Me.TxtMoneda11.Text) Then
            Mensaje("Debe ingresar una cantidad que no supere la orden.")
            Me.TxtMoneda13.Focus()
            Exit Sub
        End If
        If Val(Me.TxtMoneda3.Text) < Val(Me.TxtMoneda11.Text) Then
            Mensaje("No puede preparar una cantidad mayor a la orden.")
            Me.TxtMoneda3.Text = 0
            Me.TxtMoneda3.Focus()
            Exit Sub
        End If
        agregarDetalle()
    End Sub

    Private Sub confirmarVentaMercaderiaSinStock()
        Dim formDevolucion As New frmMensajeSiNo
        SINO = ""
        formDevolucion.TextBox19.Focus()
        formDevolucion.Text = "ADVERTENCIA "
        formDevolucion.Label35.Text = "ESTE PRODUCTO NO TIENE SUFICIENTE STOCK EN ESTE DEPÓSITO "
        formDevolucion.Label1.Text = "DESEA VERIFICAR EXISTENCIA? "
        formDevolucion.ShowDialog()
        SINO = formDevolucion.TextBox19.Text.Trim.ToUpper
        formDevolucion.Dispose()
    End Sub


    Private Sub confirmarVentaMercaderiaSinStock2(CantStockTotal As Decimal)
        Dim cant As Decimal = CDec(Me.TxtMoneda13.Text)
        Dim formDevolucion As New frmMensajeSiNo
        SINO = ""
        formDevolucion.TextBox19.Focus()
        formDevolucion.Text = "ADVERTENCIA "
        formDevolucion.Label35.Text = "ESTE PRODUCTO NO TIENE SUFICIENTE STOCK."
        formDevolucion.Label5.Text = "Existencia Total Disponible: " & Round(CantStockTotal, 2) & ""
        formDevolucion.Label1.Text = "DESEA VERIFICAR EXISTENCIA? "
        formDevolucion.Label4.Text = "Cantidad que necesita adquirir: " & Round(cant - CantStockTotal, 2) & ""
        formDevolucion.ShowDialog()
        SINO = formDevolucion.TextBox19.Text.Trim.ToUpper
        formDevolucion.Dispose()
    End Sub

    Private Sub confirmarVentaMercaderiaSinStockParcial(CantStock As Decimal, CantStockTotal As Decimal)
        Dim formDevolucion As New frmMensajeSiNo
        SINO = ""
        formDevolucion.TextBox19.Focus()
        formDevolucion.Text = "ADVERTENCIA "

        formDevolucion.Label35.Text = "NO TIENE SUFICIENTE STOCK EN ESTA SUCURSAL"
        formDevolucion.Label5.Text = "Existencia Disponible: " & Round(CantStock, 2) & ""
        formDevolucion.Label1.Text = "LA DIFERENCIA SE ENCUENTRA EN DEPOSITOS NO DEPENDIENTES"
        formDevolucion.Label4.Text = "Existencia Disponible en otras sucursales: " & Round(CantStockTotal - CantStock, 2) & ""
        formDevolucion.ShowDialog()
        SINO = formDevolucion.TextBox19.Text.Trim.ToUpper
        formDevolucion.Dispose()
    End Sub


    Private Sub TextBox3_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox3.Validated
        Mensaje(sentFuncion.validacion_codigo_tabla_dependiente(Me.cmdGrabar, Me.TextBox3, Me.Label20, "CODCOMPROBANTE", "TIPOCOMPROBANTE", "DESCOMPROBANTE", "NUMTIPOCOMPRO", EmpCodigo))
        If Me.TextBox3.Text.Length > 0 Then
            If Not Me.TextBox3.Tag = 0 Then
                Me.Label20.Text = sentFuncion.Descripcion_Tabla("DESCOMPROBANTE", "TIPOCOMPROBANTE", "NUMTIPOCOMPRO", Me.TextBox3.Text, EmpCodigo, True)
                If Me.Label20.Text = "" Then
                    Mensaje("Este comprobante no tiene un rango de numero asignado")
                    Me.TextBox3.Tag = 0
                    Me.TextBox3.Text = ""
                    Me.Label20.Text = ""
                    Me.TextBox3.Focus()
                End If
            End If
        End If

    End Sub

    Private Sub TextBox4_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox4.Validated
        If Me.cmdGrabar.Enabled Then
            If Me.TextBox4.Text = "" Then
                Mensaje("Debe ingresar el numero de Comprobante")
                Me.TextBox3.Focus()
                Exit Sub
            End If

            Dim entregaCompleta = True
            Dim CantidadDetparcial As Long = 0
            Dim CantidadDetcompleta As Long = 0
            Dim codcomprobante = CLng(Me.TextBox3.Tag)

            existeCompro = sentFuncion.Validar_Tabla("CODVENTA", "VENTAS", "NUMVENTA", Me.TextBox4.Text, EmpCodigo & " AND FECHAVENTA = '" & Me.TextBox5.Text.Replace("'", "''") & "' AND CODCOMPROBANTE = " & codcomprobante & "  ", True)

            TextBox1.Text = sentFuncion.Validar_Tabla("CODVENTA", "VENTAS", "NUMVENTA", Me.TextBox4.Text, EmpCodigo & " AND FECHAVENTA = '" & Me.TextBox5.Text.Replace("'", "''") & "' AND CODCOMPROBANTE = " & codcomprobante & " ", True)
            dr = sentOrdenPreparacion.drDetalleVentas(CLng(Val(TextBox1.Text)))
            While dr.Read
                If dr.Item("CANTIDADVENTA") = dr.Item("CANTIDADENTREGA") Then
                    CantidadDetcompleta += 1
                Else
                    CantidadDetparcial += 1
                    entregaCompleta = False
                End If
            End While
            dr.Close()
            If existeCompro = 0 Then
                Mensaje("Comprobante de Ventas no Existe, VERIFIQUE LA FECHA DEL MISMO ")
                Me.TextBox5.Focus()
            Else
                Dim ANULADO = sentFuncion.Validar_Tabla("ESTADO", "VENTAS", "CODVENTA", existeCompro, EmpCodigo, True)
                If ANULADO = 1 Then
                    Mensaje("Esta venta se encuentra anulada, no se puede entregar")
                    Me.TextBox4.Text = ""
                    Me.TextBox4.Focus()
                    Exit Sub
                End If
                If entregaCompleta = False Then
                    Call DeshabilitarBotones()
                    Me.TextBox5.Focus()
                Else
                    Mensaje("Este comprobante ya fue entregado en su totalidad")
                    Me.TextBox4.Text = ""
                    Me.TextBox4.Focus()
                    Exit Sub
                End If
            End If
        End If
    End Sub

    Private Sub TextBox5_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox5.Validated
        If Me.cmdGrabar.Enabled Then
            If Me.TextBox4.Text = "" Then
                Mensaje("Debe ingresar el numero de Comprobante")
                Me.TextBox3.Focus()
                Exit Sub
            End If

            Dim entregaCompleta = True
            Dim CantidadDetparcial As Long = 0
            Dim CantidadDetcompleta As Long = 0
            Dim codcomprobante = CLng(Me.TextBox3.Tag)

            existeCompro = sentFuncion.Validar_Tabla("CODVENTA", "VENTAS", "NUMVENTA", Me.TextBox4.Text, EmpCodigo & " AND FECHAVENTA = '" & Me.TextBox5.Text.Replace("'", "''") & "' AND CODCOMPROBANTE = " & codcomprobante & "  ", True)

            TextBox1.Text = sentFuncion.Validar_Tabla("CODVENTA", "VENTAS", "NUMVENTA", Me.TextBox4.Text, EmpCodigo & " AND FECHAVENTA = '" & Me.TextBox5.Text.Replace("'", "''") & "' AND CODCOMPROBANTE = " & codcomprobante & " ", True)
            dr = sentOrdenPreparacion.drDetalleVentas(CLng(Val(TextBox1.Text)))
            While dr.Read
                If dr.Item("CANTIDADVENTA") = dr.Item("CANTIDADENTREGA") Then
                    CantidadDetcompleta += 1
                Else
                    CantidadDetparcial += 1
                    entregaCompleta = False
                End If
            End While
            dr.Close()
            If existeCompro = 0 Then
                Mensaje("Comprobante de Ventas no Existe")
                Me.TextBox4.Text = ""
                Me.TextBox4.Focus()
                Exit Sub
            End If

            Dim ANULADO = sentFuncion.Validar_Tabla("ESTADO", "VENTAS", "CODVENTA", existeCompro, EmpCodigo, True)
            If ANULADO = 1 Then
                Mensaje("Esta venta se encuentra anulada, no se puede entregar")
                Me.TextBox4.Text = ""
                Me.TextBox4.Focus()
                Exit Sub
            End If

            If entregaCompleta = False Then
                Call DeshabilitarBotones()
            Else
                Mensaje("Ese comprabante ya fue entregado en su totalidad")
                Me.TextBox4.Text = ""
                Me.TextBox4.Focus()
                Exit Sub
            End If
        End If

    End Sub

End Class
End Namespace

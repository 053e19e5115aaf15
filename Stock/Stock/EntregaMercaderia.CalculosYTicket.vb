Imports Funcion.Funcion

Namespace Stock
Partial Public Class EntregaMercaderia
    Inherits System.Windows.Forms.Form

    Friend WithEvents PrintDialog1 As System.Windows.Forms.PrintDialog
    Friend WithEvents TextBox32 As System.Windows.Forms.TextBox

    Dim cantEntregada As Decimal
    Dim cantPendiente As Decimal
    Dim cantEntrega As Decimal
    Dim cantVendida As Decimal

    Dim puerto As String


    Private Sub Calculos()
        dr = sentEntregaMercaderia.Producto_Ventas2(Val(TextBox9.Tag), TextBox1.Text)
        If TxtMoneda3.Text = "" Then
            TxtMoneda3.Text = 0
        Else
            Dim ua As Decimal
            Dim ub As Decimal
            Dim uc As Decimal

            While dr.Read
                TxtMoneda3.Text = dr.Item("CANTIDADVENTA")
                TxtMoneda3.TextoSQL(TxtMoneda3.Text)
            End While

            If TxtMoneda2.Text = "" Then
                TxtMoneda2.Text = 0
            End If

            cantVendida = CDec(TxtMoneda3.Text)
            cantEntregada = CDec(aux3.Text)
            cantEntrega = CDec(TxtMoneda2.Text)
            cantPendiente = cantVendida - (cantEntrega + cantEntregada)
            If cantVendida < (cantEntregada + Math.Abs(cantPendiente)) + cantEntrega Then
                Mensaje("No puede entregar mas de lo que vendio...Verifique!!!")
                TxtMoneda2.Text = 0
                TxtMoneda4.Text = 0
                TxtMoneda3.Text = 0
                TextBox8.Text = ""
                TextBox9.Text = ""
                TextBox10.Text = ""
                cantPendiente = CDec(detEntrega.Rows(Linea - 1).Item("Pendientes"))
                cantEntrega = 0
                cantEntregada = CDec(detEntrega.Rows(Linea - 1).Item("CantidadEntregada"))
                TxtMoneda2.Focus()
            Else

                If cantEntrega > 0 Then
                    detEntrega.Rows(Linea - 1).Item("CantidadEntregada") += cantEntrega
                    Dim suma As Decimal = CDec(detEntrega.Rows(Linea - 1).Item("CantidadEntregada") + cantEntrega)
                    detEntrega.Rows(Linea - 1).Item("Pendientes") = cantPendiente
                    Dim Resta As Decimal = CDec(cantVendida - (detEntrega.Rows(Linea - 1).Item("TotalEntrega") - cantEntregada))
                    Dim valor_x As Decimal = CDec(detEntrega.Rows(Linea - 1).Item("TotalEntrega"))
                    detEntrega.Rows(Linea - 1).Item("TotalEntrega") = cantEntregada + cantEntrega
                    Dim otro As Decimal = cantEntregada + cantEntrega
                End If

            End If
        End If

        dr.Close()
    End Sub

    Private Sub CheckBox1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles CheckBox1.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If KeyAscii = 13 Then
            If CheckBox1.Checked = False Then
                TxtMoneda2.Focus()
            Else

                cmdGrabar.Focus()
            End If
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TxtMoneda2_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If KeyAscii = 13 Then
            Dim c As String = TxtMoneda2.Text
            Call Calculos()
            txtFocus.Text = "linea"
            txtFocus.Focus()
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub Button3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button3.Click
        GroupBox3.Visible = True
        GroupBox3.BringToFront()
        RadioButton1.Visible = False
        PictureBox3.Visible = False
        Borrar2.Visible = False
        Panel2.Visible = False
    End Sub

    Private Sub TextBox5_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox5.Validated
        Dim numero As String
        Dim tipo As Long
        Dim aux_estado As Boolean
        Dim cant_sin_entregar As Long
        Dim cant_entre As Long

        If cmdGrabar.Enabled Then
            If TextBox4.Text = "" Then
                Mensaje("Debe ingresar el numero de Comprobante")
                TextBox3.Focus()
                Exit Sub
            Else
                aux_estado = True
                cant_sin_entregar = 0
                cant_entre = 0

                tipo = TextBox3.Tag
                existeCompro = sentFuncion.Validar_Tabla("CODVENTA", "VENTAS", "NUMVENTA", TextBox4.Text, EmpCodigo & " AND FECHAVENTA = '" & TextBox5.Text.Replace("'", "''") & "' AND CODCOMPROBANTE = " & tipo & "  ")

                TextBox1.Text = sentFuncion.Validar_Tabla("CODVENTA", "VENTAS", "NUMVENTA", TextBox4.Text, EmpCodigo & " AND FECHAVENTA = '" & TextBox5.Text.Replace("'", "''") & "' AND CODCOMPROBANTE = " & tipo & " ")

                dr = sentEntregaMercaderia.drDetalleVentas3(Val(TextBox1.Text), 1)

                While dr.Read
                    If dr.Item("CANTIDADVENTA") = dr.Item("CANTIDADENTREGADA") Then
                        cant_sin_entregar = cant_sin_entregar + 1
                    Else
                        cant_entre = cant_entre + 1
                        aux_estado = False
                    End If
                End While

                dr.Close()


                If existeCompro = 0 Then
                    Mensaje("Comprobante de Ventas no Existe")
                    TextBox4.Text = ""
                    TextBox4.Focus()
                Else
                    If sentFuncion.Validar_Tabla("ESTADO", "VENTAS", "CODVENTA", existeCompro, EmpCodigo) = 1 Then
                        Mensaje("Esta venta se encuentra anulada, no se puede entregar")
                        TextBox4.Text = ""
                        TextBox4.Focus()
                    Else

                        If Not aux_estado Then
                            numero = TextBox1.Text
                            Call AsignarDataBindsBuscar(numero, 1)
                            Call DeshabilitarBotones()

                            TextBox6.Focus()
                        Else
                            Mensaje("Este comprobante ya fue entregado en su totalidad")
                            TextBox4.Text = ""
                            TextBox4.Focus()
                        End If
                    End If

                End If
            End If

        End If
    End Sub

    Private Sub TextBox5_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox5.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox4.Focus()
            Case Keys.Down
                TextBox6.Focus()
        End Select
    End Sub

    Private Sub TextBox5_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox5.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If KeyAscii >= 48 And KeyAscii <= 57 Then
            If (TextBox5.Text.Length = 2 Or TextBox5.Text.Length = 5) Then
                TextBox5.AppendText("/")
            End If
        End If
        If KeyAscii = 13 Then
            TextBox9.Focus()
        End If


        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TextBox29_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox29.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If InStr(StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
            e.Handled = True
        Else
            If KeyAscii = 13 Then
                TextBox30.Focus()
            End If
        End If
    End Sub

    Private Sub TextBox30_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox30.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If KeyAscii >= 48 And KeyAscii <= 57 Then
            If (TextBox30.Text.Length = 2 Or TextBox30.Text.Length = 5) Then
                TextBox30.AppendText("/")
            End If
        End If
        If KeyAscii = 13 Then
            TextBox32.Focus()
        End If


        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TextBox32_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox32.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If InStr(StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
            e.Handled = True
        Else

            If KeyAscii = 13 Then
                TextBox9.Focus()
            End If
        End If
    End Sub

    Private Sub TextBox35_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox35.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If InStr(StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else
            If KeyAscii = 13 Then
                TextBox30.Focus()
            End If
        End If
        If KeyAscii = 42 Then
            Call Buscar_Tabla_Ultimo("TIPOCOMPROBANTE", "DESCOMPROBANTE", "CODCOMPROBANTE", "NUMTIPOCOMPRO", "Comprobante")
            If Not Campo_clave_tablas = 0 Then

                TextBox35.Tag = Campo_clave_tablas
                TextBox35.Text = Campo_numero_tablas
                TextBox29.Text = 1
            End If
            KeyAscii = 0
        End If

        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TextBox35_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox35.Validated
        Mensaje(sentFuncion.validacion_codigo_tabla_dependiente(cmdGrabar, TextBox35, Label57, "CODCOMPROBANTE", "TIPOCOMPROBANTE", "DESCOMPROBANTE", "NUMTIPOCOMPRO", EmpCodigo))
        If TextBox35.Text.Length > 0 Then
            If Not TextBox35.Tag = 0 Then
                Label57.Text = sentFuncion.Descripcion_Tabla("DESCOMPROBANTE", "TIPOCOMPROBANTE", "NUMTIPOCOMPRO", TextBox35.Text, EmpCodigo)
                If Label57.Text = "" Then
                    Mensaje("Este comprobante no tiene un rango de numero asignado")
                    TextBox35.Tag = 0
                    TextBox35.Text = ""
                    Label57.Text = ""
                    TextBox35.Focus()
                End If
            End If
        End If
    End Sub

    Private Sub Imprimir_Ticket()
        Mensaje("Imprimiendo comprobante")

        PrintDialog1 = New PrintDialog
        Try
            PrintDialog1.Document = Nothing
        Catch ex As Exception
            MsgBox(ex.ToString)
            Exit Sub
        End Try
        ' Esto es básico; sólo quiero imprimir una copia
        PrintDialog1.PrinterSettings.Copies = 1
        ' Muestra el dialogo
        If PrintDialog1.ShowDialog = Windows.Forms.DialogResult.OK Then
            ' Aquí ha pulsado sobre imprimir
            nomImpresora = PrintDialog1.PrinterSettings.PrinterName
            Call sentInformes.ImprimirTicketEntrega(nomImpresora, TextBox29.Text.Trim)
        End If
    End Sub

    Private Sub ImprimirTicket()
        If nomImpresora = "" Then
            nomImpresora = funcion.Descripcion_Tabla("IMPRESORA", "DETPC", "CODSUCURSAL = " & SucCodigo & " AND CODCOMPROBANTE   /* AND IP*/ ", TextBox35.Tag, EmpCodigo)
        End If

        Dim pd As New System.Drawing.Printing.PrintDocument
        pd.PrinterSettings.PrinterName = nomImpresora
        If Not pd.PrinterSettings.IsValid Then
            Mensaje("La impresora especificada no es válida")
            nomImpresora = ""
        End If
        pd.Dispose()


        If nomImpresora = "" Then
            Mensaje("Comprobante no impreso")
            Exit Sub
        End If
        puerto = puertoTicket
        Call sentInformes.ImprimirTicketEntrega(nomImpresora, TextBox29.Text.Trim)

    End Sub

    Private Sub cmdImprimir_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdImprimir.Click
        ImprimirTicket()
    End Sub

    Private Sub TextBox30_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox30.Validated
        If cmdGrabar.Enabled Then
            If TextBox30.Text = "" Then
                Mensaje("La fecha del comprobante no puede quedar en blanco")
                TextBox30.Focus()
            End If

            If IsDate(TextBox30.Text) Then
                TextBox30.Text = CDate(TextBox30.Text)
            Else
                Mensaje("La fecha introducida no es válida")

            End If
        End If
    End Sub
End Class
End Namespace

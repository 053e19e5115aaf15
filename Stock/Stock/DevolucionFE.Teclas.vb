Imports BD.Datos
Imports Reportes
Imports CrystalDecisions.CrystalReports.Engine
Namespace Stock
Partial Public Class DevolucionFE
    Inherits System.Windows.Forms.Form

    Dim tipoCliente As Long

    Dim codSucursalPertenece As Long

    Friend WithEvents cmdCancelar As System.Windows.Forms.Button

#Region "VENTAS"


    Private Sub TextBox9_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox9.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        If KeyAscii = 42 Then
            If TextBox7.Text = "" Then
                Buscar_Tabla("PRODUCTOS", "DESPRODUCTO", "CODPRODUCTO", "CODIGOBARRA", "Buscar Productos", "PRODUCTOACTIVO = 1 AND CODEMPRESA = ", "", "", "CODIGOORIGINAL", "Código Original", "CONVERT(VARCHAR, FECHAINGRESO, 103)", "Ingreso", "", "", "", "", "")
            Else
                Buscar_Tabla("PRODUCTOS P LEFT OUTER JOIN VENTASDETALLE VD ON P.CODPRODUCTO = VD.CODPRODUCTO", "P.DESPRODUCTO", "P.CODPRODUCTO", "P.CODIGOBARRA", "Buscar Productos", "P.PRODUCTOACTIVO = 1 AND (VD.CODVENTA = " & Val(TextBox7.Tag) & " OR P.CODPRODUCTO = " & PRODUCTODESCUENTO & " OR P.ACTUALIZARSTOCK = 0) " & " AND P.CODEMPRESA = ", "", "", "P.CODIGOORIGINAL", "Código Original", "CONVERT(VARCHAR, P.FECHAINGRESO, 103)", "Ingreso", "ISNULL(ROUND(VD.CANTIDADVENTA, " & CANDECIMALESCANTIDAD & "),0)", "Cantidad", "", "", "")
            End If
            If Not Campo_clave_tablas = 0 Then
                TextBox9.Tag = Campo_clave_tablas
                TextBox9.Text = Campo_numero_tablas
            End If
            e.Handled = True
        End If
        If KeyAscii = 13 Then
            If TextBox9.Text = "" Then
                LimpiarDetalle()
                If detDevolucion.Rows.Count = 0 Then
                    Me.cmdCancelar.Focus()
                Else
                    Me.cmdGrabar.Focus()
                End If
            Else
                Me.TxtMoneda3.Focus()
            End If
        End If
        If KeyAscii = 0 Then e.Handled = True
    End Sub
    Private Sub txtmoneda3_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda3.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        If KeyAscii = 13 Then
            Me.TxtMoneda4.Focus()
        End If
        If KeyAscii = 0 Then e.Handled = True
    End Sub
    Private Sub txtmoneda4_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda4.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        If KeyAscii = 13 Then
            txtFocus.Text = "linea"
            txtFocus.Focus()
        End If
        If KeyAscii = 0 Then e.Handled = True
    End Sub
#End Region

#Region "CABECERA"

    Private Sub TextBox6_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox6.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        If KeyAscii = 42 Then
            Buscar_Tabla("MONEDA", "DESMONEDA", "CODMONEDA", "NUMMONEDA", "Buscar Moneda", "", "", "", "", "", "", "", "", "", "", "", "")
            If (Not Campo_clave_tablas = "0") Then
                TextBox6.Tag = Campo_clave_tablas
                TextBox6.Text = Campo_numero_tablas
            End If
            e.Handled = True
        End If
        If KeyAscii = 13 Then
            TxtMoneda1.Focus()
        End If
        If KeyAscii = 0 Then e.Handled = True
    End Sub
    Private Sub TxtMoneda1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda1.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        If KeyAscii = 13 Then
            TextBox9.Focus()
        End If
        If KeyAscii = 0 Then e.Handled = True
    End Sub

    Private Sub TextBox11_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox11.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                Me.TxtMoneda4.Focus()
            Case Keys.Down
                TextBox3.Focus()
        End Select
    End Sub
    Private Sub TextBox3_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox3.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox11.Focus()
            Case Keys.Down
                txtSucursalCob.Focus()
        End Select
    End Sub
    Private Sub Fecha1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Fecha1.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox3.Focus()
            Case Keys.Down
                TextBox2.Focus()
        End Select
    End Sub
    Private Sub TextBox2_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox2.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                Fecha1.Focus()
            Case Keys.Down
                TextBox13.Focus()
        End Select
    End Sub
    Private Sub TextBox13_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox13.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox2.Focus()
            Case Keys.Down
                TextBox7.Focus()
        End Select
    End Sub
    Private Sub TextBox8_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox8.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox13.Focus()
            Case Keys.Down
                TextBox7.Focus()
        End Select
    End Sub
    Private Sub TextBox7_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox7.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox13.Focus()
            Case Keys.Down
                TextBox6.Focus()
        End Select
    End Sub
    Private Sub TextBox6_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox6.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox7.Focus()
            Case Keys.Down
                Me.TxtMoneda1.Focus()
        End Select
    End Sub
    Private Sub txtmoneda1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtMoneda1.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox6.Focus()
            Case Keys.Down
                txtTimbrado.Focus()
        End Select
    End Sub
    Private Sub TextBox9_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox9.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox17.Focus()
            Case Keys.Down
                Me.TxtMoneda3.Focus()
        End Select
    End Sub
    Private Sub txtmoneda3_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtMoneda3.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox9.Focus()
            Case Keys.Down
                Me.TxtMoneda4.Focus()
        End Select
    End Sub
    Private Sub txtmoneda4_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtMoneda4.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                Me.TxtMoneda3.Focus()
            Case Keys.Down
                TextBox11.Focus()
        End Select
    End Sub

    Private Sub TextBox11_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox11.Validated
        Mensaje(funcion.validacion_codigo_tabla_dependiente(cmdGrabar, TextBox11, Label30, "CODSUCURSAL", "SUCURSAL", "DESSUCURSAL", "NUMSUCURSAL", EmpCodigo), WinPopup1)
        codSucursalPertenece = SucCodigo
    End Sub
    Private Sub TextBox3_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox3.Validated
        Mensaje(funcion.validacion_codigo_tabla_dependiente(cmdGrabar, TextBox3, Label20, "CODCOMPROBANTE", "TIPOCOMPROBANTE", "DESCOMPROBANTE", "NUMTIPOCOMPRO", EmpCodigo), WinPopup1)
    End Sub
    Private Sub TextBox4_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox4.Validated
        If Not cmdGrabar.Enabled = True Then Exit Sub
        If funcion.Validar_Tabla("CODDEVOLUCION", "DEVOLUCION", "CODCOMPROBANTE = " & Val(TextBox3.Tag) & " AND ISNULL(SERIE,'') = '" & Serie & "' and NUMDEVOLUCION", TextBox4.Text.Trim, EmpCodigo) > 0 Then
            Mensaje("El numero de comprobante ya existe", WinPopup1)
            TextBox4.Text = ""
            TextBox3.Focus()
        End If
        Dim Anulado As Long = 0
        Anulado = funcion.Validar_Tabla("ISNULL(CODANULADO,0)", "COMPROBANTEANULADO", "CODCOMPROBANTE = " & TextBox3.Tag & " AND NUMCOMPROBANTE ", TextBox4.Text, EmpCodigo)
        If Anulado <> 0 Then
            Mensaje("Este comprobante esta anulado.. Verifique", WinPopup1)
            TextBox4.Text = ""
            TextBox3.Focus()
        End If
    End Sub
    Private Sub Fecha1_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Fecha1.Validated
        Mensaje(Fecha1.Mensaje, WinPopup1)
        If Not cmdGrabar.Enabled = True Then Exit Sub
        If Vig <> "" AndAlso CDate(Fecha1.Text) > CDate(Vig) Then
            MsgBox("La fecha de validez del Numero de Timbrado ha pasado su fecha de validez, " & vbCrLf &
                   " favor verificar el mismo", MsgBoxStyle.Critical, "ATENCIÓN")
            Fecha1.Focus()
        End If
    End Sub
    Private Sub TextBox2_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox2.Validated
        Mensaje(funcion.validacion_codigo_tabla_dependiente(cmdGrabar, TextBox2, Label19, "CODCLIENTE", "CLIENTES", "RTRIM(APELLIDO)+' '+RTRIM(NOMBRE)", "NUMCLIENTE", EmpCodigo), WinPopup1)
        If Not cmdGrabar.Enabled = True Then Exit Sub

        If TextBox2.Text.Length > 0 Then
            If Not TextBox2.Tag = 0 Then
                tipoCliente = funcion.Validar_Tabla("CODTIPOCLIENTE", "CLIENTES", "NUMCLIENTE", TextBox2.Text.Trim, EmpCodigo)
                tipoLista = funcion.Validar_Tabla("CODLISTA", "CLIENTES", "NUMCLIENTE", TextBox2.Text.Trim, EmpCodigo)
                ClienteExento = funcion.Descripcion_Tabla("CLIENTEEXENTO", "CLIENTES", "NUMCLIENTE", TextBox2.Text.Trim, EmpCodigo)
                TextBox13.Text = ""
                Label29.Text = ""
                TextBox13.Tag = funcion.Validar_Tabla("CODVENDEDOR", "CLIENTES", "NUMCLIENTE", TextBox2.Text, EmpCodigo)
                If TextBox13.Tag = 0 Then
                    Mensaje("El cliente no tiene cargado un Vendedor...", WinPopup1)
                Else

                    TextBox13.Text = funcion.Descripcion_Tabla("NUMVENDEDOR", "VENDEDOR", "CODVENDEDOR", TextBox13.Tag, EmpCodigo)
                    Label29.Text = funcion.Descripcion_Tabla("DESVENDEDOR", "VENDEDOR", "NUMVENDEDOR", TextBox13.Text, EmpCodigo)

                End If

            End If
        End If
    End Sub
    Private Sub TextBox13_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox13.Validated
        Mensaje(funcion.validacion_codigo_tabla_dependiente(cmdGrabar, TextBox13, Label29, "CODVENDEDOR", "VENDEDOR", "DESVENDEDOR", "NUMVENDEDOR", EmpCodigo), WinPopup1)
    End Sub
    Private Sub TextBox8_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox8.Validated
        Mensaje(funcion.validacion_codigo_tabla_dependiente(cmdGrabar, TextBox8, Label23, "CODCOMPROBANTE", "TIPOCOMPROBANTE", "DESCOMPROBANTE", "NUMTIPOCOMPRO", EmpCodigo), WinPopup1)
        If TextBox8.Text = "" Then
            TextBox7.Text = ""
            TextBox2.ReadOnly = False
        Else
            TextBox2.ReadOnly = True
        End If
    End Sub
    Private Sub TextBox7_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox7.Validated
        If Not cmdGrabar.Enabled = True Then Exit Sub
        If TextBox7.Text = "" Then
            TextBox8.Text = ""
            Label23.Text = ""
            dtVenta.Rows.Clear()
            Exit Sub
        End If
        TextBox7.Tag = funcion.Validar_Tabla("CODVENTA", "VENTAS", "NUMVENTA", TextBox7.Text, EmpCodigo & " AND CODCLIENTE = " & TextBox2.Tag & " ")
        If Val(TextBox7.Tag) = 0 Then
            Mensaje("Factura de Venta no existe", WinPopup1)
            TextBox7.Text = ""
            TextBox7.Focus()
        Else
            If funcion.Validar_Tabla("ESTADO", "VENTAS", "CODVENTA", TextBox7.Tag, EmpCodigo) = 1 Then
                Mensaje("Factura de Venta anulada", WinPopup1)
                TextBox7.Text = ""
                TextBox7.Tag = 0
                TextBox7.Focus()
            Else
                TextBox8.ReadOnly = True
                If funcion.Validar_Tabla("MODALIDADPAGO", "VENTAS", "CODVENTA", TextBox7.Tag, EmpCodigo) = 1 Then

                    If sentDevolucion.SaldoFactura(CLng(TextBox7.Tag)) = 0 Then
                        If MsgBox("Esta Factura Crédito está cancelada. ¿Desea continuar?", MsgBoxStyle.YesNo, "Devolución") = MsgBoxResult.No Then
                            TextBox7.Text = ""
                            TextBox7.Tag = 0
                            TextBox7.Focus()
                        End If

                    End If
                End If

            End If
        End If
        ' The sale's lines, whose quantities and prices the returned lines take.
        If Val(TextBox7.Tag) > 0 Then CargarDetalleVenta()
    End Sub
    Private Sub TextBox6_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox6.Validated
        Dim Etiqueta As New Label
        Mensaje(funcion.validacion_codigo_tabla_dependiente(cmdGrabar, TextBox6, Etiqueta, "CODMONEDA", "MONEDA", "DESMONEDA", "NUMMONEDA", EmpCodigo), Nothing)
        If TextBox6.Tag = 0 Then
            MonedaPredeterminada()
        Else
            DecimalMoneda()
            MonedaCotizacion()
        End If
    End Sub
#End Region


End Class
End Namespace

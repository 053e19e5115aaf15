Imports BD.MetodosBD

Namespace Stock
Partial Public Class OrdenProduccionPreMezclaDerivados
    Inherits System.Windows.Forms.Form

    Private Sub TextBox2_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox2.KeyPress
		Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
		If InStr(Principal.StringCadena, Chr(KeyAscii)) = 0 Then
			KeyAscii = 0
		Else
			If KeyAscii = 13 Then
				TextBox3.Focus()
			End If
			If KeyAscii = 42 Then
				Buscar_Tabla("SUCURSAL", "DESSUCURSAL", "CODSUCURSAL", "NUMSUCURSAL", "Buscar Sucursal", "", "", "", "", "", "", "", "", "", "", "", "", "", 0, "100")
                If Not Campo_clave_tablas = 0 Then
                    TextBox2.Tag = Campo_clave_tablas
                    TextBox2.Text = Campo_numero_tablas
                    Label2.Text = Campo_descripcion_tablas
                End If
				e.Handled = True
			End If
		End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub
    Private Sub TextBox3_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox3.KeyPress
		Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
		If InStr(Principal.StringCadena, Chr(KeyAscii)) = 0 Then
			KeyAscii = 0
		Else
			If KeyAscii = 13 Then
				TextBox5.Focus()
			End If
			If KeyAscii = 42 Then
				Buscar_Tabla("TIPOCOMPROBANTE", "DESCOMPROBANTE", "CODCOMPROBANTE", "NUMTIPOCOMPRO", "Buscar Comprabante", "", "", "", "", "", "", "", "", "", "", "", "", "", 0, "100")
                If Not Campo_clave_tablas = 0 Then
                    TextBox3.Tag = Campo_clave_tablas
                    TextBox3.Text = Campo_numero_tablas
                    Label4.Text = Campo_descripcion_tablas
                End If
				e.Handled = True
			End If
		End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub
    Private Sub TextBox5_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox5.KeyPress
		Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
		If InStr(Principal.StringCadena, Chr(KeyAscii)) = 0 Then
			KeyAscii = 0
		Else
			If KeyAscii = 13 Then
				Fecha1.Focus()
			End If
			If KeyAscii = 42 Then
				Buscar_Tabla("PROVEEDOR", "APELLIDO", "CODPROVEEDOR", "NUMPROVEEDOR", "Buscar Proveedor", "", "", "", "NOMBRE", "Nombre", "NUMCEDULA", "DNI", "RUC", "RUC", "", "", "", "", 0, "100")
                If Not Campo_clave_tablas = 0 Then
                    TextBox5.Tag = Campo_clave_tablas
                    TextBox5.Text = Campo_numero_tablas
                    Label7.Text = funcion.Descripcion_Tabla("RTRIM(APELLIDO)+' '+RTRIM(NOMBRE)", "PROVEEDOR", "CODPROVEEDOR", Campo_clave_tablas, EmpCodigo)
                End If
				e.Handled = True
			End If
		End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub Fecha1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Fecha1.KeyPress
		Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
		Dim StringCadena As String = "0123456789/*" & ChrW(Keys.Back) & vbCr & " "
		If InStr(StringCadena, Chr(KeyAscii)) = 0 Then
			KeyAscii = 0
		Else
			If KeyAscii = 13 Then
				TextBox7.Focus()
			End If
			If KeyAscii = 42 Then
				Mensaje(Fecha1.Mensaje, WinPopup1)
			End If
		End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TextBox7_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox7.KeyPress
		Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
		If InStr(Principal.StringCadena, Chr(KeyAscii)) = 0 Then
			KeyAscii = 0
		Else
			If KeyAscii = 13 Then
				TextBox9.Focus()
			End If
		End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub
    Private Sub TextBox8_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox8.KeyPress
		Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
		If InStr(Principal.StringCadena, Chr(KeyAscii)) = 0 Then
			KeyAscii = 0
		Else
			If KeyAscii = 13 Then
				TxtMoneda1.Focus()
			End If
			If KeyAscii = 42 And Not TextBox8.ReadOnly Then
				Buscar_Tabla("MONEDA", "DESMONEDA", "CODMONEDA", "NUMMONEDA", "Buscar Moneda", "", "", "", "", "", "", "", "", "", "", "", "", "", 0, "100")
                If Not Campo_clave_tablas = 0 Then
                    TextBox8.Tag = Campo_clave_tablas
                    TextBox8.Text = Campo_numero_tablas
                    Label11.Text = Campo_descripcion_tablas
                End If
				e.Handled = True
			End If
		End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub
    Private Sub TxtMoneda1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda1.KeyPress
		Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
		If KeyAscii = 13 Then
			TextBox9.Focus()
		End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub
    Private Sub TxtMoneda2_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda2.KeyPress
		Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
		If KeyAscii = 13 Then
			TextBox9.Focus()
		End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub
    Private Sub TextBox9_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox9.KeyPress
		Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
		If InStr(Principal.StringCadena, Chr(KeyAscii)) = 0 Then
			KeyAscii = 0
		Else
			If KeyAscii = 13 Then
				If TextBox9.Text = "" Then
					If Me.cmdGrabar.Enabled = True Then
						Me.cmdGrabar.Focus()
					Else
						Me.cmdNuevo.Focus()
                    End If
				Else
					TxtMoneda3.Focus()
				End If
			End If
			If KeyAscii = 42 Then
                Buscar_Tabla("PRODUCTOS P INNER JOIN PRODUCCIONPREMEZCLAFORMULA PF ON PF.CODPRODUCTO = P.CODPRODUCTO", "P.DESPRODUCTO", "P.CODPRODUCTO", "P.CODIGOBARRA", "Buscar Fórmula", "PF.ESTADO = 1 AND P.CODEMPRESA =", "", "", "RTRIM(PF.NUMFORMULA)", "Fórmula Nº", "CONVERT(VARCHAR, PF.FECHAFORMULA, 103)", "Fecha", "", "", "", "", "", "", 0, "100")
                If Not Campo_clave_tablas = 0 Then
                    TextBox9.Tag = Campo_clave_tablas
                    TextBox9.Text = Campo_numero_tablas
                    TextBox10.Text = funcion.Descripcion_Tabla("DESPRODUCTO", "PRODUCTOS", "CODPRODUCTO", Campo_clave_tablas, EmpCodigo)
                    TextBox15.Text = Campo1_clave
                End If
				e.Handled = True
			End If
		End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub
    Private Sub TxtMoneda3_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda3.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If KeyAscii = 13 Then
            TextBox9.Focus()
            AgregarProductos()
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub
    Private Sub TextBox6_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox6.KeyPress

        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If KeyAscii = 13 Then
            TextBox9.Focus()
            e.Handled = True
        ElseIf KeyAscii = 42 Then
            Buscar_Tabla("PRODUCTOSUCURSAL PS INNER JOIN SUCURSAL S ON S.CODSUCURSAL = PS.CODSUCURSAL", "S.DESSUCURSAL", "S.CODSUCURSAL", "S.NUMSUCURSAL", "Buscar Sucursal", "PS.CODPRODUCTO = " & TextBox14.Tag & " AND PS.CODSUCURSAL <> " & TextBox2.Tag & " AND ISNULL(S.CODSUCURSALPERTENECE, 0) <> " & TextBox2.Tag & " AND PS.CANTIDAD > 0 AND CODEMPRESA = ", "", "", "PS.CANTIDAD", "Cantidad", "", "", "", "", "", "", "", "", 0, "100")
            If Not Campo_clave_tablas = 0 Then
                TextBox6.Tag = Campo_clave_tablas
                TextBox6.Text = Campo_numero_tablas
                Label15.Text = Campo_descripcion_tablas
            End If
            e.Handled = True
        Else
            e.Handled = True
        End If

    End Sub

    Private Sub TextBox2_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox2.Validated
        Mensaje(funcion.validacion_codigo_tabla_dependiente(cmdGrabar, TextBox2, Label2, "CODSUCURSAL", "SUCURSAL", "DESSUCURSAL", "NUMSUCURSAL", EmpCodigo), WinPopup1)
        If TextBox2.Text <> "" Then

            codSucursalPertenece = funcion.Validar_Tabla("ISNULL(CODSUCURSALPERTENECE, 0)", "SUCURSAL", "CODSUCURSAL", Val(TextBox2.Tag), EmpCodigo)

            If codSucursalPertenece = 0 Then
                codSucursalPertenece = TextBox2.Tag
            End If
        End If

    End Sub
    Private Sub TextBox3_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox3.Validated
        'Validacion del comprobante
        Mensaje(funcion.validacion_codigo_tabla_dependiente(cmdGrabar, TextBox3, Label4, "CODCOMPROBANTE", "TIPOCOMPROBANTE", "DESCOMPROBANTE", "NUMTIPOCOMPRO", EmpCodigo), WinPopup1)
        If cmdGrabar.Enabled = True And TextBox3.ReadOnly = False And cmdGrabar.Text <> "&Grabar Mod." Then
            'Referente a verificar los nros. comprobante para el punto de esxpedicion
            If Not TextBox3.Tag = 0 Then
                nomImpresora = ""
                Dim errorConsulta As Boolean = False
                Try
                    nomImpresora = funcion.Descripcion_Tabla("IMPRESORA", "DETPC", "CODSUCURSAL = " & codSucursalPertenece & " AND CODCOMPROBANTE = " & TextBox3.Tag & " AND IP", IpMaquina, EmpCodigo)
                    If funcion.Validar_Tabla_cod_string("ULTIMO", "DETPC", "CODSUCURSAL = " & codSucursalPertenece & " AND CODCOMPROBANTE = " & TextBox3.Tag & " AND IP", IpMaquina, EmpCodigo) = True Then
                        TextBox4.Text = funcion.Descripcion_Tabla("ULTIMO", "DETPC", "CODSUCURSAL = " & codSucursalPertenece & " AND CODCOMPROBANTE = " & TextBox3.Tag & " AND IP", IpMaquina, EmpCodigo)
                    Else
                        TextBox4.Text = ""
                    End If
                    If TextBox4.Text <> "" Then
                        TextBox4.Text = Val(TextBox4.Text) + 1
                        If Val(TextBox4.Text) > funcion.Validar_Tabla("RANGO2", "DETPC", "CODSUCURSAL = " & codSucursalPertenece & " AND CODCOMPROBANTE = " & TextBox3.Tag & " AND IP", IpMaquina, EmpCodigo) Then
                            TextBox4.Text = "" 'para saber que está fuera de rango y enviar el msj.
                        End If
                    End If
                Catch ex As Exception
                    errorConsulta = True
                    Mensaje("A ocurrido un error con el nombre de impresora y el último número de comprobante", WinPopup1)
                    nomImpresora = ""
                    TextBox3.Tag = 0
                    TextBox3.Text = ""
                    Label4.Text = ""
                    TextBox4.Text = ""
                Finally
                    If TextBox4.Text = "" Then
                        If Not errorConsulta Then
                            Mensaje("Este comprobante no tiene un rango de número asignado", WinPopup1)
                        End If
                        nomImpresora = ""
                        TextBox3.Tag = 0
                        TextBox3.Text = ""
                        Label4.Text = ""
                        TextBox4.Text = ""
                        TextBox3.Focus()
                    Else
                        If nomImpresora = "" Or nomImpresora = "0" Then
                            Mensaje("Esta maquina no tiene definida una impresora válida", WinPopup1)
                        Else
                            Dim oPrintDoc As New Drawing.Printing.PrintDocument
                            oPrintDoc.PrinterSettings.PrinterName = nomImpresora
                            If Not oPrintDoc.PrinterSettings.IsValid Then
                                Mensaje("La impresora especificada no es válida", WinPopup1)
                                nomImpresora = ""
                            End If
                            oPrintDoc.Dispose()
                        End If
                    End If
                End Try
            Else
                nomImpresora = ""
                TextBox4.Text = ""
            End If
        End If
    End Sub
    Private Sub TextBox5_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox5.Validated
        Mensaje(funcion.validacion_codigo_tabla_dependiente(cmdGrabar, TextBox5, Label7, "CODPROVEEDOR", "PROVEEDOR", "RTRIM(APELLIDO)+' '+RTRIM(NOMBRE)", "NUMPROVEEDOR", EmpCodigo), WinPopup1)

    End Sub
    Private Sub Fecha1_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Fecha1.Validated
        Mensaje(Fecha1.Mensaje, WinPopup1)
        If cmdGrabar.Enabled = True Then
            If ControlFechaCierre(Fecha1.FechaCadena) = False Then
                Mensaje("Verifique la Fecha ingresada, debe ser mayor a la Fecha de Cierre actual", WinPopup1)
                Fecha1.Text = ""
                Fecha1.Focus()
            Else
                Dim Fecha As String
                Fecha = CDate(funcion.Descripcion_Tabla("''), CONVERT(VARCHAR(10),GETDATE(),103) AS DESCRIPCION ---", "", "", "", EmpCodigo))
                Fecha = CDate(Fecha).Year
                If CDate(Fecha1.Text).Year > CDbl(Fecha) Then
                    MsgBox("El año ingresado es mayor al año del servidor...", MsgBoxStyle.Information, "Validación de Fecha")
                    Fecha1.Focus()
                End If
            End If
        End If
    End Sub
    Private Sub TextBox8_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox8.Validated
        Mensaje(funcion.validacion_codigo_tabla_dependiente(cmdGrabar, TextBox8, Label11, "CODMONEDA", "MONEDA", "DESMONEDA", "NUMMONEDA", EmpCodigo), WinPopup1)

        If cmdGrabar.Enabled = True Then
            If TextBox8.Text.Trim <> "" Then
                MonedaCotizacion()
                DecimalMoneda()
            Else
                MonedaPredeterminada()
            End If
        End If
    End Sub
End Class
End Namespace

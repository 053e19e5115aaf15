Imports Funcion

Namespace Stock
Partial Public Class TransferenciasProduccion
    Inherits System.Windows.Forms.Form

    Private Sub TextBox3_Validated(sender As Object, e As System.EventArgs) Handles TextBox3.Validated
        Mensaje(funcion.validacion_codigo_tabla_dependiente(cmdGrabar, TextBox3, Label5, "CODCOMPROBANTE", "TIPOCOMPROBANTE", "DESCOMPROBANTE", "NUMTIPOCOMPRO", EmpCodigo), WinPopup1)
        If cmdGrabar.Enabled = True And TextBox3.ReadOnly = False Then

            If TextBox3.Text = "TRD" Then 'AQUI EL PEDIDO ES QUE SOLAMENTE PUEDA TRANSFERIR DESDE EL TIPO DE COMPROBANTE TRD
                If Cadenas.Contiene("GRANJA", Label2.Text.ToUpper) = False Or Cadenas.Contiene("SILO", Label3.Text.ToUpper) = False Then
                    Mensaje("ESTE COMPROBANTE SOLO SE PUEDE UTILIZAR PARA TRANSFERENCIA DE INSUMOS DESDE GRANJA A SILO !", WinPopup1)
                    TextBox1.Focus()
                    Exit Sub
                End If
            End If

            If Not (TextBox3.Tag = 0) Then
                If funcion.Descripcion_Tabla("TRANSFERENCIAS", "TIPOCOMPROBANTE", "CODCOMPROBANTE", TextBox3.Tag, EmpCodigo) = "0" Then
                    Mensaje("Este comprobante no esta marcado para que se utilize en las transferencias, favor verificar!", WinPopup1)
                    TextBox3.Focus()
                    Exit Sub
                End If
                Try
                    If funcion.Validar_Tabla_cod_string("ULTIMO", "DETPC", "CODSUCURSAL = " & SucCodigo & " AND CODCOMPROBANTE = " & TextBox3.Tag & " AND IP", IpMaquina, EmpCodigo) Then
                        TextBox4.Text = funcion.Descripcion_Tabla("ULTIMO", "DETPC", "CODSUCURSAL = " & SucCodigo & " AND CODCOMPROBANTE = " & TextBox3.Tag & " AND IP", IpMaquina, EmpCodigo)
                    Else
                        If TextBox3.Tag = funcion.Validar_Tabla("CODCOMPROBANTE", "TIPOCOMPROBANTE", "NUMTIPOCOMPRO", "75", EmpCodigo) Then
                            TextBox4.Text = funcion.Descripcion_Tabla("ULTIMO", "DETPC", "CODSUCURSAL = " & SucCodigo & " AND CODCOMPROBANTE = " & TextBox3.Tag & " AND IP", IpMaquina, EmpCodigo)
                            usarDestino = True
                        ElseIf TextBox3.Tag = funcion.Validar_Tabla("CODCOMPROBANTE", "TIPOCOMPROBANTE", "NUMTIPOCOMPRO", "315", EmpCodigo) Then
                            TextBox4.Text = funcion.Descripcion_Tabla("ULTIMO", "DETPC", "CODSUCURSAL = " & SucCodigo & " AND CODCOMPROBANTE = " & TextBox3.Tag & " AND IP", IpMaquina, EmpCodigo)
                            usarDestino = True
                        Else
                            TextBox4.Text = ""
                        End If
                    End If

                    nomImpresora = ""
                    If usarDestino Then
                        nomImpresora = funcion.Descripcion_Tabla("IMPRESORA", "DETPC", "CODSUCURSAL = " & SucCodigo & " AND CODCOMPROBANTE = " & TextBox3.Tag & " AND IP", IpMaquina, EmpCodigo)
                    Else
                        nomImpresora = funcion.Descripcion_Tabla("IMPRESORA", "DETPC", "CODSUCURSAL = " & SucCodigo & " AND CODCOMPROBANTE = " & TextBox3.Tag & " AND IP", IpMaquina, EmpCodigo)
                    End If
                    cargarTimbrado()

                    If TextBox4.Text <> "" Then
                        TextBox4.Text = Val(TextBox4.Text) + 1
                        If Not usarDestino Then
                            If Val(TextBox4.Text) > funcion.Validar_Tabla("RANGO2", "DETPC", "CODSUCURSAL = " & codSucursalPertenece & " AND CODCOMPROBANTE = " & TextBox3.Tag & " AND IP", IpMaquina, EmpCodigo) Then
                                TextBox4.Text = ""
                            End If
                        Else
                            If Val(TextBox4.Text) > funcion.Validar_Tabla("RANGO2", "DETPC", "CODSUCURSAL = " & codSucursalPerteneceDestino & " AND CODCOMPROBANTE = " & TextBox3.Tag & " AND IP", IpMaquina, EmpCodigo) Then
                                TextBox4.Text = ""
                            End If
                        End If
                    End If

                    If TextBox3.Text <> "76" And TextBox4.Text <> "" Then
                        If TextBox4.Text.Length < 13 Then
                            TextBox4.Text = TextBox4.Text.PadLeft(13, "0")
                        Else
                            Mensaje("El rango de la factura es Incorrecto. Verifique!", WinPopup1)
                            Exit Sub
                        End If
                    End If
                Catch
                    Mensaje("A ocurrido un error con el nombre de impresora y el último número de comprobante", WinPopup1)
                    nomImpresora = ""
                    TextBox3.Tag = 0
                    TextBox3.Text = ""
                    Label5.Text = ""
                    TextBox4.Text = ""
                Finally
                    If TextBox4.Text = "" Then
                        Mensaje("Este comprobante no tiene un rango de número asignado", WinPopup1)
                    Else
                        If TextBox4.Text = "0" Then
                            Mensaje("Este comprobante no tiene un rango de  NÚMERO DE COMPROBANTE asignado para la sucursalPertenece Destino", WinPopup1)
                        Else
                            If (nomImpresora = "") Or (nomImpresora = "0") Then
                                Mensaje("Esta maquina no tiene definida una impresora válida", WinPopup1)
                            Else

                                Dim docImp As New System.Drawing.Printing.PrintDocument()

                                docImp.PrinterSettings.PrinterName = nomImpresora
                                If (Not docImp.PrinterSettings.IsValid) Then

                                    Mensaje("La impresora especificada no es válida", WinPopup1)
                                    nomImpresora = ""
                                End If
                                docImp.Dispose()
                            End If
                        End If
                    End If
                End Try
            Else
                nomImpresora = ""
                TextBox4.Text = ""
            End If
        End If
    End Sub

    Private Sub cargarTimbrado()
        If TextBox3.Tag = funcion.Validar_Tabla("CODCOMPROBANTE", "TIPOCOMPROBANTE", "NUMTIPOCOMPRO", "75", EmpCodigo) Then
            If usarDestino Then
                TextBox20.Text = funcion.Descripcion_Tabla("NROTIMBRADO", "DETPC", "CODSUCURSAL = " & SucCodigo & " AND CODCOMPROBANTE = " & TextBox3.Tag & " AND IP", IpMaquina, EmpCodigo)
                If TextBox20.Text = "0" Then TextBox20.Text = ""
            Else
                TextBox20.Text = funcion.Descripcion_Tabla("NROTIMBRADO", "DETPC", "CODSUCURSAL = " & SucCodigo & " AND CODCOMPROBANTE = " & TextBox3.Tag & " AND IP", IpMaquina, EmpCodigo)
                If TextBox20.Text = "0" Then TextBox20.Text = ""
            End If
        ElseIf TextBox3.Tag = funcion.Validar_Tabla("CODCOMPROBANTE", "TIPOCOMPROBANTE", "NUMTIPOCOMPRO", "315", EmpCodigo) Then
            If usarDestino Then
                TextBox20.Text = funcion.Descripcion_Tabla("NROTIMBRADO", "DETPC", "CODSUCURSAL = " & SucCodigo & " AND CODCOMPROBANTE = " & TextBox3.Tag & " AND IP", IpMaquina, EmpCodigo)
                If TextBox20.Text = "0" Then TextBox20.Text = ""
            Else
                TextBox20.Text = funcion.Descripcion_Tabla("NROTIMBRADO", "DETPC", "CODSUCURSAL = " & SucCodigo & " AND CODCOMPROBANTE = " & TextBox3.Tag & " AND IP", IpMaquina, EmpCodigo)
                If TextBox20.Text = "0" Then TextBox20.Text = ""
            End If
        Else
            If usarDestino Then
                TextBox20.Text = funcion.Descripcion_Tabla("NROTIMBRADO", "DETPC", "CODSUCURSAL = " & SucCodigo & " AND CODCOMPROBANTE = " & TextBox3.Tag & " AND IP", IpMaquina, EmpCodigo)
                If TextBox20.Text = "0" Then TextBox20.Text = ""
            Else
                TextBox20.Text = funcion.Descripcion_Tabla("NROTIMBRADO", "DETPC", "CODSUCURSAL = " & SucCodigo & " AND CODCOMPROBANTE = " & TextBox3.Tag & " AND IP", IpMaquina, EmpCodigo)
                If TextBox20.Text = "0" Then TextBox20.Text = ""
            End If
        End If
    End Sub

    Private Sub TextBox4_Validated(sender As Object, e As System.EventArgs) Handles TextBox4.Validated
        If cmdGrabar.Enabled = True Then
            If funcion.Validar_Tabla("CODTRANSFERENCIA", "TRANFERENCIA", "CODCOMPROBANTE = " & TextBox3.Tag & " " & " AND NROTIMBRADO = '" & TextBox20.Text.Replace("'", "''") & "' " & " AND NUMTRANSFERENCIA", TextBox4.Text, EmpCodigo) > 0 Then
                Mensaje("Número de comprobante ya existe", WinPopup1)
                TextBox4.Text = ""
                TextBox4.Focus()
                Exit Sub
            ElseIf funcion.Validar_Tabla_Sin_Empresa("CODANULADO", "COMPROBANTEANULADOSTOCK C " &
                                                     "INNER JOIN TIPOCOMPROBANTE TC " &
                                                     "ON TC.CODCOMPROBANTE = C.CODCOMPROBANTE ", "C.CODCOMPROBANTE = " & TextBox3.Tag & "  " &
                                                                                                 " AND TC.TRANSFERENCIAS = 1  " &
                                                                                                 " AND (FECHACOMPROBANTE = '" & Fecha1.Text.Replace("'", "''") & "' OR " &
                                                                                                 " YEAR(FECHACOMPROBANTE) = " & If(IsDate(Fecha1.Text), CDate(Fecha1.Text).Year, 0) & ")" &
                                                                                                 " AND NUMCOMPROBANTE", TextBox4.Text) > 0 Then
                Mensaje("No se puede usar este Número de comprobante porque ya fue anulado. Favor verifique rango de comprobantes", WinPopup1)
                TextBox4.Text = ""
                TextBox4.Focus()
                Exit Sub
            ElseIf TextBox3.Text.Trim = "75" And TextBox4.Text.Trim.Length <> 13 Then
                ' se hara la validacion de los 13 digitos solo para factura tipo 75
                Mensaje("El número de comprobante debe tener 13 dígitos", WinPopup1)
                TextBox4.Focus()
            End If
        End If
    End Sub

    Private Sub fecha1_Validated(sender As Object, e As System.EventArgs) Handles Fecha1.Validated
        Mensaje(Fecha1.Mensaje, WinPopup1)
        If cmdGrabar.Enabled = True Then
            If UsuNivel = 3 Then
                Fecha1.Text = funcion.Descripcion_Tabla("''), CONVERT(VARCHAR(10),GETDATE(),103) AS DESCRIPCION ---", "", "", "", EmpCodigo)
                Mensaje("No puede modificar la fecha", WinPopup1)

                TextBox6.Focus()
            Else
                If Not ControlFechaCierre(Fecha1.FechaCadena) Then
                    Mensaje("Verifique la Fecha ingresada, debe ser mayor a la Fecha de Cierre actual", WinPopup1)
                    Fecha1.Text = ""
                    Fecha1.Focus()
                Else
                    Dim anho As String = CDate(funcion.Descripcion_Tabla("''), CONVERT(VARCHAR(10),GETDATE(),103) AS DESCRIPCION ---", "", "", "", EmpCodigo))
                    anho = CDate(anho).Year
                    If CDate(Fecha1.Text).Year > anho Then
                        MsgBox("El año ingresado es mayor al año del servidor...", MsgBoxStyle.Information, "Validación de Fecha")
                        Fecha1.Focus()
                    Else

                        If TextBox3.Tag = funcion.Validar_Tabla("CODCOMPROBANTE", "TIPOCOMPROBANTE", "NUMTIPOCOMPRO", "75", EmpCodigo) Then
                            Dim sucDest As Long
                            If usarDestino Then
                                sucDest = codSucursalPerteneceDestino
                            Else
                                sucDest = codSucursalPertenece
                            End If
                            Dim Timbrado As Object = verificaTimbrado(CLng(TextBox3.Tag), CDate(Fecha1.Text), sucDest)
                            ' si el tipo de cmprobante es una factura de venta y no tiene 
                            ' numero de timbrado activo en esta fecha
                            If Not Timbrado Is Nothing Then
                                ' el valor de retorno es una alerta de que se ha superado algun parametro
                                ' basado en algun campo de la tabla de timbrado como en el campo Cantcomprobante
                                If Timbrado.ToString.Contains("ERROR:") Then
                                    Mensaje(Timbrado, WinPopup1)
                                    Fecha1.Focus()
                                End If
                            Else
                                Mensaje("Número de timbrado invalido. Favor verifiquelo en la pantalla Rango comprobantes", WinPopup1)
                            End If
                        End If

                        TextBox4_Validated(Nothing, Nothing)

                        fechaFin = funcion.Descripcion_Tabla("CONVERT(VARCHAR,FECHAFIN,103)",
                                                           "PRODUCCIONPOLLO",
                                                           "CODSUCLOTE = " & TextBox10.Tag & " AND CODSUCURSAL",
                                                           TextBox1.Tag,
                                                           EmpCodigo)

                        If fechaFin <> "0" Then
                            If CDate(fechaFin) < CDate(Fecha1.Text) Then
                                Mensaje("La fecha de la transferencia es mayor a la fecha de cierre de producción y La sucursal pertenece a una Producción Finalizada, verifique!", WinPopup1)
                                iniciarProduccion = False
                                actualizarProduccion = False
                                actualizarProduccionBalanceado = False
                                actualizarProduccionProducto = False
                                TextBox10.Focus()
                                Exit Sub
                            End If
                        End If

                    End If
                End If
            End If
        End If
    End Sub


    Private Sub TextBox5_Validated(sender As Object, e As System.EventArgs) Handles TextBox5.Validated
        Mensaje(funcion.validacion_codigo_tabla_dependiente(cmdGrabar, TextBox5, Label9, "CODMONEDA", "MONEDA", "DESMONEDA", "NUMMONEDA", EmpCodigo), WinPopup1)
        If cmdGrabar.Enabled = True Then
            If TextBox5.Text = "" Then
                MonedaPredeterminada()
            Else
                MonedaCotizacion()
            End If
        End If
    End Sub

End Class
End Namespace

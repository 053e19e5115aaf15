Imports Funcion

Namespace Stock
Partial Public Class TransferenciasDetalle
    Inherits System.Windows.Forms.Form


    Private Sub TextBox3_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox3.Validated

        Mensaje(funcion.validacion_codigo_tabla_dependiente(Me.cmdGrabar, Me.TextBox3, Me.Label5, "CODCOMPROBANTE", "TIPOCOMPROBANTE", "DESCOMPROBANTE", "NUMTIPOCOMPRO", EmpCodigo), Me.WinPopup1)

        If Me.cmdGrabar.Enabled = True And Me.TextBox3.ReadOnly = False Then

            'FRACCIONAMIENTO TRD_99: Transferencia de Residuo(Despojo) Diario
            If Me.TextBox3.Text = "TRD" Then
                If Not Cadenas.Contiene("GRANJA", Me.Label2.Text.ToUpper) Or Not Cadenas.Contiene("SILO", Me.Label3.Text.ToUpper) Then
                    Mensaje("ESTE COMPROBANTE SOLO SE PUEDE UTILIZAR PARA TRANSFERENCIA DE INSUMOS DESDE GRANJA A SILO !", Me.WinPopup1)
                    Me.TextBox1.Focus()
                    Exit Sub
                End If
            End If

            If Not Me.TextBox3.Tag = 0 Then

                If funcion.Descripcion_Tabla("TRANSFERENCIAS", "TIPOCOMPROBANTE", "CODCOMPROBANTE", CStr(Me.TextBox3.Tag), EmpCodigo) = "0" Then
                    Call Mensaje("Este comprobante no esta marcado para que se utilize en las transferencias, favor verificar!", Me.WinPopup1)
                    Me.TextBox3.Focus()
                    Exit Sub
                End If

                Try
                    If funcion.Validar_Tabla_cod_string("ULTIMO", "DETPC", "CODSUCURSAL = " & Me.codSucursalPertenece & " AND CODCOMPROBANTE = " & Me.TextBox3.Tag & " AND IP", IpMaquina, EmpCodigo) = True Then 'si existe el IP
                        Me.TextBox4.Text = funcion.Descripcion_Tabla("ULTIMO", "DETPC", "CODSUCURSAL = " & Me.codSucursalPertenece & " AND CODCOMPROBANTE = " & Me.TextBox3.Tag & " AND IP", IpMaquina, EmpCodigo)
                        usarDestino = False
                    ElseIf Me.TextBox3.Tag = funcion.Validar_Tabla("CODCOMPROBANTE", "TIPOCOMPROBANTE", "NUMTIPOCOMPRO", "75", EmpCodigo) Or Me.TextBox3.Tag = funcion.Validar_Tabla("CODCOMPROBANTE", "TIPOCOMPROBANTE", "NUMTIPOCOMPRO", "315", EmpCodigo) Then
                        Me.TextBox4.Text = funcion.Descripcion_Tabla("ULTIMO", "DETPC", "CODSUCURSAL = " & Me.codSucursalPerteneceDestino & " AND CODCOMPROBANTE = " & Me.TextBox3.Tag & " AND IP", IpMaquina, EmpCodigo)
                        usarDestino = True
                    Else
                        Me.TextBox4.Text = ""
                    End If

                    nomImpresora = ""
                    If usarDestino Then
                        nomImpresora = funcion.Descripcion_Tabla("IMPRESORA", "DETPC", "CODSUCURSAL = " & Me.codSucursalPerteneceDestino & " AND CODCOMPROBANTE = " & Me.TextBox3.Tag & " AND IP", IpMaquina, EmpCodigo)
                    Else
                        nomImpresora = funcion.Descripcion_Tabla("IMPRESORA", "DETPC", "CODSUCURSAL = " & Me.codSucursalPertenece & " AND CODCOMPROBANTE = " & Me.TextBox3.Tag & " AND IP", IpMaquina, EmpCodigo)
                    End If

                    If Me.TextBox3.Tag = funcion.Validar_Tabla("CODCOMPROBANTE", "TIPOCOMPROBANTE", "NUMTIPOCOMPRO", "75", EmpCodigo) Or Me.TextBox3.Tag = funcion.Validar_Tabla("CODCOMPROBANTE", "TIPOCOMPROBANTE", "NUMTIPOCOMPRO", "315", EmpCodigo) Then
                        If usarDestino Then
                            Me.TextBox20.Text = funcion.Descripcion_Tabla("NROTIMBRADO", "DETPC", "CODSUCURSAL = " & Me.codSucursalPerteneceDestino & " AND CODCOMPROBANTE = " & Me.TextBox3.Tag & " AND IP", IpMaquina, EmpCodigo)

                            If Me.TextBox20.Text = "0" Then Me.TextBox20.Text = ""
                        Else
                            Me.TextBox20.Text = funcion.Descripcion_Tabla("NROTIMBRADO", "DETPC", "CODSUCURSAL = " & Me.codSucursalPertenece & " AND CODCOMPROBANTE = " & Me.TextBox3.Tag & " AND IP", IpMaquina, EmpCodigo)

                            If Me.TextBox20.Text = "0" Then Me.TextBox20.Text = ""
                        End If

                    Else
                        Me.TextBox20.Text = ""
                    End If

                    If Me.TextBox4.Text = "" Then Exit Sub

                    Me.TextBox4.Text = Val(Me.TextBox4.Text) + 1
                    If usarDestino = False Then

                        If Val(Me.TextBox4.Text) > funcion.Validar_Tabla("RANGO2", "DETPC", "CODSUCURSAL = " & Me.codSucursalPertenece & " AND CODCOMPROBANTE = " & Me.TextBox3.Tag & " AND IP", IpMaquina, EmpCodigo) Then
                            Me.TextBox4.Text = ""
                        Else

                            Me.TextBox4.Tag = Me.TextBox4.Text
                            Me.TextBox4.Text = ""
                            If Me.TextBox3.Text.Trim <> "76" Then
                                If CStr(Me.TextBox4.Tag).Length <= 13 Then
                                    Me.TextBox4.Text = CStr(Me.TextBox4.Tag).PadLeft(13, "0"c)
                                Else
                                    Mensaje("El rango de la factura es Incorrecto. Verifique!", Me.WinPopup1)
                                    Exit Sub
                                End If
                            End If
                        End If
                    Else

                        If Val(Me.TextBox4.Text) > funcion.Validar_Tabla("RANGO2", "DETPC", "CODSUCURSAL = " & Me.codSucursalPerteneceDestino & " AND CODCOMPROBANTE = " & Me.TextBox3.Tag & " AND IP", IpMaquina, EmpCodigo) Then
                            Me.TextBox4.Text = ""
                        Else

                            Me.TextBox4.Tag = Me.TextBox4.Text
                            Me.TextBox4.Text = ""
                            If Me.TextBox3.Text.Trim <> "76" Then
                                If CStr(Me.TextBox4.Tag).Length <= 13 Then
                                    Me.TextBox4.Text = CStr(Me.TextBox4.Tag).PadLeft(13, "0"c)
                                Else
                                    Mensaje("El rango de la factura es Incorrecto. Verifique!", Me.WinPopup1)
                                    Exit Sub
                                End If
                            End If
                        End If

                    End If

                Catch

                    Mensaje("A ocurrido un error con el nombre de impresora y el último número de comprobante", Me.WinPopup1)
                    nomImpresora = ""
                    Me.TextBox3.Tag = 0
                    Me.TextBox3.Text = ""
                    Me.Label5.Text = ""
                    Me.TextBox4.Text = ""

                Finally
                    If Me.TextBox4.Text = "" Then
                        Mensaje("Este comprobante no tiene un rango de número asignado", Me.WinPopup1)
                    ElseIf Me.TextBox4.Text = "0" Then
                        Mensaje("Este comprobante no tiene un rango de  NÚMERO DE COMPROBANTE asignado para la sucursalPertenece Destino", Me.WinPopup1)
                    Else
                        If nomImpresora = "" Or nomImpresora = "0" Then
                            Mensaje("Esta maquina no tiene definida una impresora válida", Me.WinPopup1)

                        Else
                            Dim oDoc As New Printing.PrintDocument
                            oDoc.PrinterSettings.PrinterName = nomImpresora
                            If Not oDoc.PrinterSettings.IsValid Then
                                Mensaje("La impresora especificada no es válida", Me.WinPopup1)
                                nomImpresora = ""
                            End If
                            oDoc.Dispose()
                        End If
                    End If
                End Try

            Else
                nomImpresora = ""
                Me.TextBox4.Text = ""
            End If

        End If
    End Sub

    Private Sub TextBox4_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox4.Validated
        If Me.cmdGrabar.Enabled = True Then
            If IsDate(Me.Fecha1.Text) Then
            If funcion.Validar_Tabla("CODTRANSFERENCIA", "TRANFERENCIA", "CODCOMPROBANTE = " & Me.TextBox3.Tag & " " & " AND (FECHATRANSFERENCIA = '" & Me.Fecha1.Text & "' OR  YEAR(FECHATRANSFERENCIA) = " & CDate(Me.Fecha1.Text).Year & ") AND NUMTRANSFERENCIA", Me.TextBox4.Text, EmpCodigo) > 0 Then
                Mensaje("Número de comprobante ya existe", Me.WinPopup1) : Me.TextBox4.Text = "" : Me.TextBox4.Focus()
            End If

            If funcion.Validar_Tabla_Sin_Empresa("CODANULADO", "COMPROBANTEANULADOSTOCK C INNER JOIN TIPOCOMPROBANTE TC ON TC.CODCOMPROBANTE = C.CODCOMPROBANTE ", "C.CODCOMPROBANTE = " & Me.TextBox3.Tag & "  " & " AND TC.TRANSFERENCIAS = 1  " & " AND (FECHACOMPROBANTE = '" & Me.Fecha1.Text & "' OR  YEAR(FECHACOMPROBANTE) = " & CDate(Me.Fecha1.Text).Year & ") AND NUMCOMPROBANTE", Me.TextBox4.Text) > 0 Then
                Mensaje("No se puede usar este Número de comprobante porque ya fue anulado. Favor verifique rango de comprobantes", Me.WinPopup1) : Me.TextBox4.Text = "" : Me.TextBox4.Focus()
            End If
            End If

            If Me.TextBox3.Text = "75" Or Me.TextBox3.Text.Trim = "315" Then
                If Me.TextBox4.Text.Trim.Length > 13 Then
                    Mensaje("EL numero de digitos del comprobante no puede ser mayor a 13", Me.WinPopup1) : Me.TextBox4.Text = "" : Me.TextBox4.Focus()

                End If
            End If
        End If

    End Sub

    Private Sub fecha1_Validated(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Fecha1.Validated
        Mensaje(Me.Fecha1.Mensaje, Me.WinPopup1)

        'Control Anio
        Dim AnioActual As String
        Dim Sucursal As Long

        'Validar Fecha de Cierre
        If Me.cmdGrabar.Enabled = True Then
            If Not ControlFechaCierre(Me.Fecha1.FechaCadena) Then
                Mensaje("Verifique la Fecha ingresada, debe ser mayor a la Fecha de Cierre actual", Me.WinPopup1)
                Me.Fecha1.Text = ""
                Me.Fecha1.Focus()
            Else

                'CONTROL AÑO FECHA
                AnioActual = CStr(CDate(funcion.Descripcion_Tabla("''), CONVERT(VARCHAR(10),GETDATE(),103) AS DESCRIPCION ---", "", "", "", EmpCodigo)))
                AnioActual = CStr(CDate(AnioActual).Year)
                If CDate(Me.Fecha1.Text).Year > AnioActual Then
                    MsgBox("El año ingresado es mayor al año del servidor...", MsgBoxStyle.Information + MsgBoxStyle.OkOnly, "Validación de Fecha")
                    Me.Fecha1.Focus()
                Else



                    If Me.TextBox3.Tag = funcion.Validar_Tabla("CODCOMPROBANTE", "TIPOCOMPROBANTE", "NUMTIPOCOMPRO", "75", EmpCodigo) Then
                        If usarDestino Then
                            Sucursal = codSucursalPerteneceDestino
                        Else
                            Sucursal = codSucursalPertenece
                        End If
                        Dim rta = verificaTimbrado(CLng(Me.TextBox3.Tag), CDate(Me.Fecha1.Text), Sucursal)
                        If rta IsNot Nothing Then
                            If rta.ToString.Contains("ERROR:") Then
                                Mensaje(CStr(rta), Me.WinPopup1)
                                Me.Fecha1.Focus()
                            End If
                        Else
                            Mensaje("Número de timbrado invalido. Favor verifiquelo en la pantalla Rango comprobantes", Me.WinPopup1)
                        End If
                    End If

                    If Me.TextBox3.Tag = funcion.Validar_Tabla("CODCOMPROBANTE", "TIPOCOMPROBANTE", "NUMTIPOCOMPRO", "315", EmpCodigo) Then
                        If usarDestino Then
                            Sucursal = codSucursalPerteneceDestino
                        Else
                            Sucursal = codSucursalPertenece
                        End If
                        Dim rta = verificaTimbrado(CLng(Me.TextBox3.Tag), CDate(Me.Fecha1.Text), Sucursal)
                        If rta IsNot Nothing Then
                            If rta.ToString.Contains("ERROR:") Then
                                Mensaje(CStr(rta), Me.WinPopup1)
                                Me.Fecha1.Focus()
                            End If
                        Else
                            Mensaje("Número de timbrado invalido. Favor verifiquelo en la pantalla Rango comprobantes", Me.WinPopup1)
                        End If
                    End If

                    'Fin Control Anio
                    TextBox4_Validated(Nothing, Nothing)

                    fechaFin = funcion.Descripcion_Tabla("FECHAFIN", "PRODUCCIONPOLLO", "CODSUCLOTE = " & Me.TextBox10.Tag & " AND CODSUCURSAL", CStr(Me.TextBox1.Tag), EmpCodigo)
                    If fechaFin <> "0" Then
                        If CDate(fechaFin) < CDate(Me.Fecha1.Text) Then
                            Mensaje("La fecha de la transferencia es mayor a la fecha de cierre de producción y La sucursal pertenece a una Producción Finalizada, verifique!", Me.WinPopup1)
                            iniciarProduccion = False
                            actualizarProduccion = False
                            actualizarProduccionBalanceado = False
                            actualizarProduccionProducto = False
                            Me.TextBox10.Focus()
                        End If
                    End If
                End If
            End If
        End If
    End Sub

    Private Sub TextBox5_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox5.Validated
        Mensaje(funcion.validacion_codigo_tabla_dependiente(Me.cmdGrabar, Me.TextBox5, Me.Label9, "CODMONEDA", "MONEDA", "DESMONEDA", "NUMMONEDA", EmpCodigo), Me.WinPopup1)
        If Me.cmdGrabar.Enabled Then
            If Me.TextBox5.Text = "" Then
                MonedaPredeterminada()
            Else
                MonedaCotizacion()
            End If
        End If
    End Sub

End Class
End Namespace

Imports System.ComponentModel

Namespace Stock
Partial Public Class VentasMinoristas
    Inherits System.Windows.Forms.Form

    Private Sub Fecha1_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Fecha1.Validated
        Mensaje(Fecha1.Mensaje, WinPopup1)
        If cmdGrabar.Enabled = True Then
            Try
                If CDate(funcion.Descripcion_Tabla("VALIDEZ", "DETPC", "CODCOMPROBANTE = " & TextBox3.Tag & " AND IP= " & IpMaquina & " AND CODSUCURSAL", codSucursalPertenece, EmpCodigo)) < CDate(Fecha1.Text) Then

                    MsgBox("El timbrado ha vencido. Por favor cambielo")
                    TextBox3.Focus()
                ElseIf CDate(funcion.Descripcion_Tabla("INICIOVALIDEZ", "DETPC", "CODCOMPROBANTE = " & TextBox3.Tag & " AND IP= " & IpMaquina & " AND CODSUCURSAL", codSucursalPertenece, EmpCodigo)) > CDate(Fecha1.Text) Then
                    MsgBox("La Fecha de comprobante no se encuentra en el rango de validez del Timbrado")
                End If

            Catch ex As Exception

            End Try
            If ControlFechaCierre(Fecha1.FechaCadena) = False Then
                Mensaje("Verifique la Fecha ingresada, debe ser mayor a la Fecha de Cierre actual", WinPopup1)

                Fecha1.Text = ""
                Fecha1.Focus()
                Exit Sub
            End If
            If Fecha1.FechaDate > CDate(funcion.Descripcion_Tabla("''), CONVERT(VARCHAR(10),GETDATE(),103) AS DESCRIPCION ---", "", "", "", EmpCodigo)) Then
                If UsuNivel = 1 Then
                    MsgBox("La fecha ingresada es mayor a la fecha del servidor...", MsgBoxStyle.Information, "Validación de Fecha")
                Else
                    MsgBox("La fecha ingresada es mayor a la fecha del servidor...", MsgBoxStyle.Information, "Validación de Fecha")
                    Fecha1.ResetText()
                    Fecha1.Focus()

                    Exit Sub
                End If
            ElseIf Fecha1.FechaDate < CDate(funcion.Descripcion_Tabla("''), CONVERT(VARCHAR(10),GETDATE(),103) AS DESCRIPCION ---", "", "", "", EmpCodigo)) Then

                If UsuNivel = 1 Then
                    MsgBox("La fecha ingresada es menor a la fecha del servidor...", MsgBoxStyle.Information, "Validación de Fecha")

                Else
                    MsgBox("La fecha ingresada es menor a la fecha del servidor...", MsgBoxStyle.Information, "Validación de Fecha")
                    Fecha1.ResetText()
                    Fecha1.Focus()

                    Exit Sub
                End If
            End If

            Dim ano As String
            ano = CDate(funcion.Descripcion_Tabla("''), CONVERT(VARCHAR(10),GETDATE(),103) AS DESCRIPCION ---", "", "", "", EmpCodigo))
            ano = CDate(ano).Year

            If CDate(Fecha1.Text).Year > ano Then
                MsgBox("El año ingresado es mayor al año del servidor...", MsgBoxStyle.Information, "Validación de Fecha")
                Fecha1.Text = CDate(funcion.Descripcion_Tabla("''), CONVERT(VARCHAR(10),GETDATE(),103) AS DESCRIPCION ---", "", "", "", EmpCodigo))
                Fecha1.Focus()
                Exit Sub
            Else
                TextBox4_Validated(Nothing, Nothing)

            End If
        End If
    End Sub

    Private Sub TextBox2_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox2.Validated
        If cmdGrabar.Enabled = True And TextBox2.Text.Trim = "" Then
            TextBox2.Focus()
            Exit Sub
        End If

        If Not TextBox2.Text.Trim = sentFuncion.Descripcion_Tabla("NUMCLIENTE", "CLIENTES", "CODCLIENTE", 22, EmpCodigo) Then
            Dim resultado As Short = sentFuncion.Validar_Tabla("CODIDENTIFICACION", "CLIENTES", "CODCLIENTE", TextBox2.Tag, EmpCodigo)

            If Me.cmdGrabar.Enabled = True Then
                Dim oVentas As New SentVentas.Ventas
                If oVentas.EsMolinos() Then
                    ruc_valido = False
                    Dim VerificaCliente As String = sentFuncion.Descripcion_Tabla("CODCLIENTE", "CLIENTES", "NUMCLIENTE", TextBox2.Text.Trim, EmpCodigo)
                    If Val(VerificaCliente) <> 0 Then
                        cmdGrabar.Visible = False
                        If resultado <> Tipo_Identificacion.CedulaParaguaya Then
                            Label57.Text = "CONSULTANDO ESTADO"
                        End If
                        If validated_forzado = False Then
                            Dim bwConsultarRuc As New BackgroundWorker()
                            AddHandler bwConsultarRuc.DoWork, AddressOf ConsultaRUC_DoWork
                            AddHandler bwConsultarRuc.RunWorkerCompleted,
                                AddressOf bwConsultarRuc_RunWorkerCompleted
                            bwConsultarRuc.RunWorkerAsync()
                        Else
                            validated_forzado = False
                        End If

                    Else
                        Mensaje("Código de Cliente no Existe", WinPopup1)
                        TextBox2.Focus()
                        Label19.Text = ""
                        Exit Sub
                    End If
                End If
            End If
        End If


        Mensaje(funcion.validacion_codigo_tabla_dependiente(cmdGrabar, TextBox2, Label19, "CODCLIENTE", "CLIENTES", "RTRIM(APELLIDO)+' '+RTRIM(NOMBRE)", "NUMCLIENTE", EmpCodigo), WinPopup1)

        Dim ClienteGeneral As String = funcion.Descripcion_Tabla("RUCCONTRIBUYENTE", "EMPRESA", "CODEMPRESA", EmpCodigo, EmpCodigo)
        Dim ClienteRUC As Long = funcion.Validar_Tabla("CODCLIENTE", "CLIENTES", "NUMCLIENTE", ClienteGeneral, EmpCodigo)

        If cmdGrabar.Enabled = True Then
            If TextBox2.Text <> "" Then

                If TextBox2.Tag = ClienteRUC Then
                    Mensaje("No se puede facturar al cliente : " & Label19.Text, WinPopup1)
                    TextBox2.Focus()
                    Exit Sub
                Else

                    If TextBox3.Text = "AUI" Or TextBox3.Text = "310" Then ' Es auto-impresor
                        RadioButton1.Checked = True
                        RadioButton2.Checked = False
                        GroupBox4.Enabled = True
                    Else
                        If TextBox3.Tag = RANGOTICKET Then
                            RadioButton1.Checked = True
                            RadioButton2.Checked = False
                            GroupBox4.Enabled = False
                        Else

                            RadioButton2.Checked = True
                            RadioButton1.Checked = False
                            GroupBox4.Enabled = True
                        End If
                    End If

                    If TextBox2.Tag = CLIENTESGENERALES Then
                        RadioButton2.Checked = False
                        RadioButton1.Checked = True
                        GroupBox4.Enabled = False
                    End If
                End If

                TextBox11.Text = funcion.Validar_Tabla("CODTIPOCLIENTE", "CLIENTES", "NUMCLIENTE", TextBox2.Text.Trim, EmpCodigo)

                LimiteCredito = 0

                If funcion.Validar_Tabla("CODCLIENTE", "CLIENTES", "RUC", "44444401-7", EmpCodigo) <> CLng(If(TextBox2.Tag = Nothing, 0, TextBox2.Tag)) Then
                    SaldoCliente(TextBox2.Tag, TextBox2.Text, TextBox6.Tag, TxtMoneda1.TxtMonedaBase, Fecha1.FechaCadena, EmpCodigo)

                    If diasVencimiento = 0 Then
                        diasVencimiento = 30
                    End If

                    PrimerVencimiento()
                End If


                Dim EMail As String = funcion.Descripcion_Tabla("EMAIL", "CLIENTES", "CODCLIENTE", TextBox2.Tag, EmpCodigo)
                If TextBox2.Tag <> 22 Then
                    If EMail = "" Then
                        MsgBox("El cliente no tiene registrado correo", MsgBoxStyle.Information)
                        Label54.Text = "No posee CORREO"
                    Else
                        Label54.Text = "EMAIL: " + funcion.Descripcion_Tabla("EMAIL", "CLIENTES",
                                                                             "CODCLIENTE", TextBox2.Tag, EmpCodigo)
                    End If
                End If

                TextBox18.Text = funcion.Descripcion_Tabla("DIRENVIO", "CLIENTES", "NUMCLIENTE", TextBox2.Text, EmpCodigo)


                ClienteExento = Val(funcion.Descripcion_Tabla("CLIENTEEXENTO", "CLIENTES", "NUMCLIENTE", TextBox2.Text.Trim, EmpCodigo))

                'Si existe un vendedor que le corresponde al cliente en cuestion mostramos el codigo y su descripcion correspondiente
                TextBox7.Tag = funcion.Validar_Tabla("CODVENDEDOR", "CLIENTES", "NUMCLIENTE", TextBox2.Text.Trim, EmpCodigo)
                TextBox7.Text = funcion.Descripcion_Tabla("NUMVENDEDOR", "VENDEDOR", "CODVENDEDOR", TextBox7.Tag, EmpCodigo)
                Label29.Text = funcion.Descripcion_Tabla("DESVENDEDOR", "VENDEDOR", "NUMVENDEDOR", TextBox7.Text.Trim, EmpCodigo)

            End If
        End If
    End Sub

    Private Sub SaldoCliente(ByVal CodCliente As Long, ByVal NumCliente As String, ByVal CodMoneda As Long, ByVal Cotizacion As String, ByVal HastaFecha As String, ByVal EmpCodigo As Long)


        LimiteCredito = CDec(funcion.Descripcion_Tabla("'') AS NADA,ISNULL(LIMCREDITO,0", "CLIENTES", "NUMCLIENTE", NumCliente.Trim, EmpCodigo))

        codClienteAso = funcion.Descripcion_Tabla("CODCLIENTEASOCIADO", "CLIENTES", "NUMCLIENTE", NumCliente.Trim, EmpCodigo)

        Dim PermiteLimiteIndependiente As Short = funcion.Validar_Tabla("ISNULL(LIMCREDITOINDP,0)", "CLIENTES", "ISNULL(CODCLIENTEASOCIADO,0) = " & codClienteAso & " AND CODCLIENTE", CodCliente, EmpCodigo)

        If TextBox2.Tag <> CLIENTESGENERALES Then
            If Val(codClienteAso) = 0 Then
                saldo = funcion.SaldoCliente(CodCliente, CodMoneda, Cotizacion, HastaFecha, EmpCodigo)
            Else
                If Val(PermiteLimiteIndependiente) <> 0 Then
                    saldo = funcion.SaldoCliente(CodCliente, CodMoneda, Cotizacion, HastaFecha, EmpCodigo)
                Else
                    saldo = funcion.SaldoClienteAsociadoPRB_(CodCliente & " OR (CL.CODCLIENTEASOCIADO=" & codClienteAso & "AND ISNULL(CL.LIMCREDITOINDP,0) = 0 OR CL.CODCLIENTE = " & codClienteAso & ") ",
                    CodMoneda, Cotizacion, HastaFecha, EmpCodigo)
                End If
            End If
        End If

        diasVencimiento = Val(funcion.Validar_Tabla("DIASVENCIMIENTO", "CLIENTES", "NUMCLIENTE", NumCliente.Trim, EmpCodigo))
        CalcularSaldo()
    End Sub

    Private Sub TextBox7_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox7.Validated

        'Verificamos que exista el Vendedor
        Mensaje(funcion.validacion_codigo_tabla_dependiente(cmdGrabar, TextBox7, Label29, "CODVENDEDOR", "VENDEDOR", "DESVENDEDOR", "NUMVENDEDOR", EmpCodigo), WinPopup1)

    End Sub


    Private Sub TextBox6_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox6.Validated
        Dim lblMoneda As New Label
        Dim MonedaBase As String

        Mensaje(funcion.validacion_codigo_tabla_dependiente(cmdGrabar, TextBox6, lblMoneda, "CODMONEDA", "MONEDA", "DESMONEDA", "NUMMONEDA", EmpCodigo))
        If TextBox6.Tag = 0 Then
            MonedaPredeterminada()
        Else
            'Obtenemos los decimales de la moneda actual
            DecimalMoneda()
            MonedaCotizacion()
        End If

        MonedaBase = funcion.Descripcion_Tabla("MONEDA1", "CONFIGURACION", "MONEDA1", TextBox6.Tag, EmpCodigo)

        If TextBox6.Tag = MonedaBase Then
            TxtMoneda1.Text = 1
            TxtMoneda1.Enabled = False
        Else
            If UsuNivel = 1 Then
                TxtMoneda1.Enabled = True
            Else
                TxtMoneda1.Enabled = False
            End If
        End If
    End Sub

End Class
End Namespace

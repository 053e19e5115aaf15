Imports System.Data.OleDb
Imports System.Math
Imports System.ComponentModel
Imports SentVentas

Namespace Stock
Partial Public Class VentasMinoristasCaja
    Inherits System.Windows.Forms.Form

#Region " Windows Forms Designer generated code "

#End Region

    Private Sub Fecha1_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Fecha1.Validated

        Mensaje(Fecha1.Mensaje, WinPopup1)
        If cmdGrabar.Enabled Then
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
                    MsgBox("La fecha ingresada es mayor a la fecha del servidor...", vbInformation, "Validación de Fecha")
                Else
                    MsgBox("La fecha ingresada es mayor a la fecha del servidor...", vbInformation, "Validación de Fecha")
                    Fecha1.ResetText()
                    Fecha1.Focus()
                    Exit Sub
                End If
            ElseIf Fecha1.FechaDate < CDate(funcion.Descripcion_Tabla("''), CONVERT(VARCHAR(10),GETDATE(),103) AS DESCRIPCION ---", "", "", "", EmpCodigo)) Then
                If UsuNivel = 1 Then
                    MsgBox("La fecha ingresada es menor a la fecha del servidor...", vbInformation, "Validación de Fecha")
                Else
                    MsgBox("La fecha ingresada es menor a la fecha del servidor...", vbInformation, "Validación de Fecha")
                    Fecha1.ResetText()
                    Fecha1.Focus()
                    Exit Sub
                End If
            End If
            Dim fecha As String = CDate(funcion.Descripcion_Tabla("''), CONVERT(VARCHAR(10),GETDATE(),103) AS DESCRIPCION ---", "", "", "", EmpCodigo))
            fecha = CDate(fecha).Year
            If CDate(Fecha1.Text).Year > fecha Then
                MsgBox("El año ingresado es mayor al año del servidor...", vbInformation, "Validación de Fecha")
                Fecha1.Text = CDate(funcion.Descripcion_Tabla("''), CONVERT(VARCHAR(10),GETDATE(),103) AS DESCRIPCION ---", "", "", "", EmpCodigo))
                Fecha1.Focus()
            Else
                TextBox4_Validated(Nothing, Nothing)
            End If
        End If

    End Sub

    Private Sub TextBox2_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox2.Validated
        If TextBox2.Text.Trim <> sentFuncion.Descripcion_Tabla("NUMCLIENTE", "CLIENTES", "CODCLIENTE", 22, EmpCodigo) Then
            Dim ValIdentificacion As Int16 = sentFuncion.Validar_Tabla("CODIDENTIFICACION", "CLIENTES", "CODCLIENTE", TextBox2.Tag, EmpCodigo)
            If cmdGrabar.Enabled = True Then
                Dim ventasSet As New SentVentas.Ventas
                If ventasSet.EsMolinos() Then
                    ruc_valido = False

                    Dim CodCliente = sentFuncion.Descripcion_Tabla("CODCLIENTE", "CLIENTES", "NUMCLIENTE", TextBox2.Text.Trim, EmpCodigo)
                    If Val(CodCliente) = 0 Then
                        Mensaje("Código de Cliente no Existe", WinPopup1)
                        TextBox2.Focus()
                        Label19.Text = ""
                        Exit Sub
                    Else
                        cmdGrabar.Visible = False
                        If ValIdentificacion <> Tipo_Identificacion.CedulaParaguaya Then
                            Label57.Text = "CONSULTANDO ESTADO"
                        End If
                        If Not validated_forzado Then
                            Dim bwConsultaRuc As New System.ComponentModel.BackgroundWorker
                            AddHandler bwConsultaRuc.DoWork, New System.ComponentModel.DoWorkEventHandler(AddressOf ConsultaRUC_DoWork)
                            AddHandler bwConsultaRuc.RunWorkerCompleted, New System.ComponentModel.RunWorkerCompletedEventHandler(AddressOf bwConsultarRuc_RunWorkerCompleted)
                            bwConsultaRuc.RunWorkerAsync()
                        Else
                            validated_forzado = False
                        End If

                    End If
                End If
            End If
        End If
        Mensaje(sentFuncion.validacion_codigo_tabla_dependiente(cmdGrabar, TextBox2, Label19, "CODCLIENTE", "CLIENTES", "RTRIM(APELLIDO)+' '+RTRIM(NOMBRE)", "NUMCLIENTE", EmpCodigo), WinPopup1)
        Dim BuscarRuc As String = sentFuncion.Descripcion_Tabla("RUCCONTRIBUYENTE", "EMPRESA", "CODEMPRESA", EmpCodigo, EmpCodigo)
        Dim CodigoCliente As Long = sentFuncion.Validar_Tabla("CODCLIENTE", "CLIENTES", "NUMCLIENTE", BuscarRuc, EmpCodigo)
        If cmdGrabar.Enabled = True Then
            If TextBox2.Text <> "" Then

                If TextBox2.Tag = CodigoCliente Then
                    Mensaje("No se puede facturar al cliente : " & Label19.Text, WinPopup1)
                    TextBox2.Focus()
                    Exit Sub

                End If
                If TextBox3.Text = "AUI" Or TextBox3.Text = "310" Then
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
                TextBox11.Text = sentFuncion.Validar_Tabla("CODTIPOCLIENTE", "CLIENTES", "NUMCLIENTE", TextBox2.Text.Trim, EmpCodigo)

                '''Saldo de Ckiente
                If sentFuncion.Validar_Tabla("CODCLIENTE", "CLIENTES", "RUC", "44444401-7", EmpCodigo) <> If(TextBox2.Tag Is Nothing, 0, TextBox2.Tag) Then
                    SaldoCliente(TextBox2.Tag, TextBox2.Text, TextBox6.Tag, TxtMoneda1.TxtMonedaBase, Fecha1.FechaCadena, EmpCodigo)

                    If diasVencimiento = 0 Then
                        diasVencimiento = 30
                    End If
                    Call PrimerVencimiento()
                End If

                If sentFuncion.Descripcion_Tabla("EMAIL", "CLIENTES", "CODCLIENTE", TextBox2.Tag, EmpCodigo) = "" Then
                    If TextBox2.Tag <> 22 Then
                        MsgBox("El cliente no tiene registrado correo", vbInformation)
                        Label55.Text = "No posee CORREO"
                    End If
                Else
                    Label55.Text = "EMAIL: " & sentFuncion.Descripcion_Tabla("EMAIL", "CLIENTES", "CODCLIENTE", TextBox2.Tag, EmpCodigo)
                End If
                TextBox18.Text = sentFuncion.Descripcion_Tabla("DIRENVIO", "CLIENTES", "NUMCLIENTE", TextBox2.Text, EmpCodigo)

                ClienteExento = sentFuncion.Descripcion_Tabla("CLIENTEEXENTO", "CLIENTES", "NUMCLIENTE", TextBox2.Text.Trim, EmpCodigo)
                TextBox7.Tag = sentFuncion.Validar_Tabla("CODVENDEDOR", "CLIENTES", "NUMCLIENTE", TextBox2.Text.Trim, EmpCodigo)
                TextBox7.Text = sentFuncion.Descripcion_Tabla("NUMVENDEDOR", "VENDEDOR", "CODVENDEDOR", TextBox7.Tag, EmpCodigo)
                Label29.Text = sentFuncion.Descripcion_Tabla("DESVENDEDOR", "VENDEDOR", "NUMVENDEDOR", TextBox7.Text.Trim, EmpCodigo)
            End If
        End If
    End Sub

    Private Sub SaldoCliente(ByVal CodCliente As Long, ByVal NumCliente As String, ByVal CodMoneda As Long, ByVal Cotizacion As String, ByVal HastaFecha As String, ByVal EmpCodigo As Long)

        '''Saldo de Ckiente
        LimiteCredito = funcion.Descripcion_Tabla("'') AS NADA,ISNULL(LIMCREDITO,0", "CLIENTES", "NUMCLIENTE", NumCliente.Trim, EmpCodigo)
        codClienteAso = funcion.Descripcion_Tabla("CODCLIENTEASOCIADO", "CLIENTES", "NUMCLIENTE", NumCliente.Trim, EmpCodigo)
        Dim limCredIndp As Int16 = funcion.Validar_Tabla("ISNULL(LIMCREDITOINDP,0)", "CLIENTES", "ISNULL(CODCLIENTEASOCIADO,0) = " & codClienteAso & " AND CODCLIENTE", CodCliente, EmpCodigo)

        If TextBox2.Tag <> CLIENTESGENERALES Then
            If Val(codClienteAso) = 0 Then
                saldo = funcion.SaldoCliente(CodCliente, CodMoneda, Cotizacion, HastaFecha, EmpCodigo)
            Else
                If Val(limCredIndp) <> 0 Then
                    saldo = funcion.SaldoCliente(CodCliente, CodMoneda, Cotizacion, HastaFecha, EmpCodigo)
                Else
                    saldo = funcion.SaldoClienteAsociadoPRB_(CodCliente & " OR (CL.CODCLIENTEASOCIADO=" & codClienteAso & "AND ISNULL(CL.LIMCREDITOINDP,0) = 0 OR CL.CODCLIENTE = " & codClienteAso & ") ", CodMoneda, Cotizacion, HastaFecha, EmpCodigo)

                End If

            End If
        End If

        diasVencimiento = Val(funcion.Validar_Tabla("DIASVENCIMIENTO", "CLIENTES", "NUMCLIENTE", NumCliente.Trim, EmpCodigo))
        CalcularSaldo()
    End Sub

    Private Sub TextBox7_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox7.Validated
        Mensaje(sentFuncion.validacion_codigo_tabla_dependiente(cmdGrabar, TextBox7, Label29, "CODVENDEDOR", "VENDEDOR", "DESVENDEDOR", "NUMVENDEDOR", EmpCodigo), WinPopup1)
    End Sub

    Private Sub TextBox6_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox6.Validated
        Dim label As New Label
        Dim MonedaBase As String
        Mensaje(sentFuncion.validacion_codigo_tabla_dependiente(cmdGrabar, TextBox6, label, "CODMONEDA", "MONEDA", "DESMONEDA", "NUMMONEDA", EmpCodigo), Nothing)
        If TextBox6.Tag = 0 Then
            MonedaPredeterminada()
        Else
            DecimalMoneda()
            MonedaCotizacion()
        End If

        MonedaBase = sentFuncion.Descripcion_Tabla("MONEDA1", "CONFIGURACION", "MONEDA1", TextBox6.Tag, EmpCodigo)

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

Namespace Stock
Partial Public Class TransferenciasProduccion
    Inherits System.Windows.Forms.Form

#Region "DECLARACIONES"
#End Region


#Region "BOTONES"

    Private Sub Grabar()
        Dim chkTimbrado As Object
        Dim vpcodSucursal As Long

        If TextBox1.Text.Trim.Length = 0 Then
            Mensaje("Ingrese una Sucursal de Origen", Me.WinPopup1)
            TextBox1.Focus()
            Exit Sub
        ElseIf TextBox2.Text = "" Then
            Mensaje("Ingrese Sucursal Destino", Me.WinPopup1)
            TextBox2.Focus()
            Exit Sub

        ElseIf TextBox3.Text = "" Then
            Mensaje("Ingrese un Comprobante", Me.WinPopup1)
            TextBox3.Focus()
            Exit Sub
        End If

        If Not IsDate(Fecha1.Text) Then
            Mensaje("Ingrese una fecha", Me.WinPopup1)
            Fecha1.Focus()
            Exit Sub
        End If

        If funcion.Validar_Tabla_Sin_Empresa("CODANULADO", "COMPROBANTEANULADOSTOCK C INNER JOIN TIPOCOMPROBANTE TC ON TC.CODCOMPROBANTE = C.CODCOMPROBANTE ", "C.CODCOMPROBANTE = " & TextBox3.Tag & "  " & " AND TC.TRANSFERENCIAS = 1  " &
                              " AND (FECHACOMPROBANTE = '" & Me.Fecha1.Text & "' OR  YEAR(FECHACOMPROBANTE) = " & CDate(Me.Fecha1.Text).Year & ") AND NUMCOMPROBANTE", TextBox4.Text) > 0 Then
            Mensaje("No se puede usar esete Número de comprobante porque ya fue anulado. Favor verifique rango de comprobantes", Me.WinPopup1)
            TextBox4.Text = ""
            TextBox4.Focus()
            Exit Sub
        End If

        If usarDestino = True Then
            vpcodSucursal = CLng(codSucursalPerteneceDestino)
        Else
            vpcodSucursal = codSucursalPertenece
        End If


        If TextBox3.Tag = funcion.Validar_Tabla("CODCOMPROBANTE", "TIPOCOMPROBANTE", "NUMTIPOCOMPRO", "75", EmpCodigo) Then   ' Validar si es Factura
            chkTimbrado = verificaTimbrado(CLng(TextBox3.Tag), CDate(Fecha1.Text), CLng(vpcodSucursal))
            If Not chkTimbrado Is Nothing Then
                If chkTimbrado.ToString.Contains("ERROR:") Then
                    Mensaje(CType(chkTimbrado, String), WinPopup1)
                    Exit Sub
                End If
            Else
                Mensaje("Número de timbrado invalido. Favor verifiquelo en la pantalla Rango comprobantes", WinPopup1)
                Exit Sub
            End If
        End If


        Dim iPollito As Integer = 0
        Dim iPollo As Integer = 0

        For i As Integer = 0 To detTransferencias.Rows.Count - 1

            If detTransferencias.Rows(i).Item("CodProducto") = CODPOLLITO Then
                iPollito += 1
            End If


        Next
        For i As Integer = 0 To detTransferencias.Rows.Count - 1

            If detTransferencias.Rows(i).Item("CodProducto") = CODPOLLO Then
                iPollo += 1
            End If


        Next


        If detTransferencias.Rows.Count = iPollito And Label25.Text = "" And Label23.Text <> "" Then

            If funcion.Validar_Tabla("P.CODPRODUCCION", "PRODUCCIONPOLLO P INNER JOIN PRODUCCIONPOLLODETALLE PD ON PD.CODPRODUCCION = P.CODPRODUCCION", "P.FECHAFIN IS NULL  AND CODSUCLOTE = " & TextBox9.Tag & " AND P.CODSUCURSAL", TextBox2.Tag, EmpCodigo) = 0 Then
                MsgBox("Esta Transferencia INICIARÁ una producción", MsgBoxStyle.Information)
                LinkLabel1_LinkClicked(Nothing, Nothing, True)
            Else
                If funcion.Validar_Tabla("P.CODPRODUCCION", "PRODUCCIONPOLLO P INNER JOIN PRODUCCIONPOLLODETALLE PD ON PD.CODPRODUCCION = P.CODPRODUCCION", "P.FECHAFIN IS NULL  AND CODSUCLOTE = " & TextBox9.Tag & " AND P.CODSUCURSAL", TextBox2.Tag, EmpCodigo) > 0 Then
                    MsgBox("Esta Transferencia Actualizará una producción con entrada de pollitos", MsgBoxStyle.Information)
                    ActualizarEntradaInicialPollito = True


                    iniciarProduccion = False
                    actualizarProduccion = False
                    iniciarProduccionPolloProductos = False
                    actualizarProduccionBalanceado = False
                    actualizarProduccionProducto = False
                    actualizarProduccionDevolucion = False
                End If
            End If
        ElseIf detTransferencias.Rows.Count = iPollo And Label25.Text.Trim = Label23.Text.Trim Then
            If funcion.Validar_Tabla("P.CODPRODUCCION", "PRODUCCIONGALLINA P INNER JOIN PRODUCCIONGALLINADETALLE PD ON PD.CODPRODUCCION = P.CODPRODUCCION", "P.FECHAFIN IS NULL  AND CODSUCLOTE = " & TextBox9.Tag & " AND P.CODSUCURSAL", TextBox2.Tag, EmpCodigo) = 0 Then
                MsgBox("Esta Transferencia INICIARÁ una producción", MsgBoxStyle.Information)

                LinkLabel1_LinkClicked(Nothing, Nothing, True)

            Else
                If funcion.Validar_Tabla("P.CODPRODUCCION", "PRODUCCIONGALLINA P INNER JOIN PRODUCCIONGALLINADETALLE PD ON PD.CODPRODUCCION = P.CODPRODUCCION", "P.FECHAFIN IS NULL  AND CODSUCLOTE = " & TextBox9.Tag & " AND P.CODSUCURSAL", TextBox2.Tag, EmpCodigo) > 0 Then
                    MsgBox("Esta Transferencia Actualizará una producción con entrada de Gallos y Gallinas ", MsgBoxStyle.Information)
                    ActualizarEntradaInicialPollito = True


                    iniciarProduccion = False
                    actualizarProduccion = False
                    iniciarProduccionPolloProductos = False
                    actualizarProduccionBalanceado = False

                    actualizarProduccionDevolucion = False
                End If
            End If
        End If

        If FlatCheckBox1.Checked = True And FlatCheckBox1.Text = "Actualizar Producción" And Label25.Text.Length = 0 Then
            If Label23.Text.Length = 0 Then

                Mensaje("Se esta intentanto actualizar una producción. Se necesita lote de destino", Nothing)
                TextBox9.Focus()
                Exit Sub
            End If
        End If

        If TextBox4.Text = "" Then
            Mensaje("Ingrese un Número", Me.WinPopup1)
            TextBox3.Focus()
            Exit Sub
        End If

        If Not IsDate(Fecha1.FechaCadena) Then
            Mensaje("Ingrese una fecha", Me.WinPopup1)
            Fecha1.Focus()
            Exit Sub
        End If

        If Not ControlFechaCierre(Fecha1.FechaCadena) Then
            Mensaje("Verifique la Fecha ingresada, debe ser mayor a la Fecha de Cierre actual", Me.WinPopup1)
            Fecha1.Text = ""
            Fecha1.Focus()
            Exit Sub
        End If

        If funcion.Validar_Tabla("CODTRANSFERENCIA", "TRANFERENCIA", "CODCOMPROBANTE = " & TextBox3.Tag & " " & " AND (FECHATRANSFERENCIA = '" & Me.Fecha1.Text & "' OR  YEAR(FECHATRANSFERENCIA) = " & CDate(Me.Fecha1.Text).Year & ") AND NUMTRANSFERENCIA", TextBox4.Text, EmpCodigo) > 0 Then
            Mensaje("Número de comprobante ya existe", Me.WinPopup1)
            TextBox4.Text = ""
            TextBox4.Focus()
            Exit Sub
        End If

        If TextBox5.Text = "" Then
            Mensaje("Ingrese una Moneda", Me.WinPopup1)
            TextBox5.Focus()
            Exit Sub

        ElseIf TxtMoneda1.Text = "" Then
            Mensaje("Ingrese una Cotizacion", Me.WinPopup1)
            TxtMoneda1.Focus()
            Exit Sub

        ElseIf Val(Me.TxtMoneda1.Text) = 0 Then
            Mensaje("La cotizacion no puede ser 0", Me.WinPopup1)
            TxtMoneda1.Focus()
            Exit Sub

        ElseIf TxtMoneda2.Text = "" Then
            Mensaje("Ingrese una Cotizacion", Me.WinPopup1)
            TxtMoneda2.Focus()
            Exit Sub

        ElseIf Val(Me.TxtMoneda2.Text) = 0 Then
            Mensaje("La cotizacion no puede ser 0", Me.WinPopup1)
            TxtMoneda2.Focus()
            Exit Sub


        ElseIf detTransferencias.Rows.Count = 0 Then
            Mensaje("El comprobante número " & TextBox4.Text + " no contiene lineas de Detalle ", Me.WinPopup1)
            TextBox6.Focus()
            Exit Sub
        End If

        If detTransferencias.Rows.Count > 18 And EstadoDetalle = Nothing Then
            MsgBox("Ha llegado al Límite de Productos en el Detalle", MsgBoxStyle.Information, "Transferencia de Productos")
            Me.LimpiarDetalle()
            TextBox6.Focus()
            Exit Sub
        End If

        If Label23.Text.Trim <> Label25.Text.Trim Then
            Call TxtMoneda3_Validated(Nothing, Nothing)

        End If

        For i As Integer = 0 To detTransferencias.Rows.Count - 1
            Dim dato As String
            If Label23.Text.Length > 0 Then


                dato = funcion.Descripcion_Tabla("ULTIMOINVENTARIO", "PRODUCTOSUCURSAL", " CODSUCURSAL = " & TextBox2.Tag & " AND CODSUCLOTE = " & TextBox9.Tag & " AND CODPRODUCTO = " & detTransferencias.Rows(i).Item("CodProducto") & " AND ULTIMOINVENTARIO >  '" & Me.Fecha1.FechaCadena & "' -- ", Me.Fecha1.FechaCadena, EmpCodigo)

            Else
                dato = funcion.Descripcion_Tabla("ULTIMOINVENTARIO", "PRODUCTOSUCURSAL", " CODSUCURSAL = " & TextBox2.Tag & " AND CODPRODUCTO = " & detTransferencias.Rows(i).Item("CodProducto") & " AND ULTIMOINVENTARIO >  '" & Me.Fecha1.FechaCadena & "' -- ", Me.Fecha1.FechaCadena, EmpCodigo)

            End If

            If dato <> "0" Then
                MsgBox("Existe un producto con fecha de ultimo inventario posterior a la fecha del Comprobante, favor contacte con un administrador.", MsgBoxStyle.Information, " Advertencia  " & EmpDescripcion)
                Exit For

            End If

        Next

        If TextBox10.Text.Trim <> "" Then
            If TextBox9.Text.Trim <> "" And TextBox10.Text.Trim <> TextBox9.Text.Trim Then
                Mensaje("El origen ya corresponde a un lote. Verifique!", Me.WinPopup1)
                TextBox6.Focus()
                Exit Sub

            End If

        End If

        If actualizarProduccionBalanceado = True Then
            If TextBox10.Text.Trim = "" Then
                If TextBox9.Text.Trim = "" Then
                    Mensaje("Ingrese un lote. Verifique!", Me.WinPopup1)
                    TextBox6.Focus()
                    Exit Sub

                End If

            End If
        End If

#Region "BOTONES ACTIONS"

        If Me.cmdGrabar.Text = "&Grabar" Then
            ' GRABAR

            Dim i As Integer
            Dim num As Long
            Dim detalleEnvase As String = ""

            For i = 0 To dtEnvase.Rows.Count - 1
                num = funcion.Validar_Tabla_Sin_Empresa("CODPRODUCTO", "ENVASE", "CODENVASE", dtEnvase.Rows(i).Item("CodEnvase"))
                If num = 0 Then
                    If detalleEnvase.IndexOf(" " & dtEnvase.Rows(i).Item("NumEnvase").ToString.Trim & ",") >= 0 Then
                    Else
                        detalleEnvase = detalleEnvase & " " & dtEnvase.Rows(i).Item("NumEnvase").ToString.Trim & ","
                    End If

                End If
            Next

            If detalleEnvase <> "" Then

                Mensaje("No se actualizará el stock de los envases:" & detalleEnvase.Remove(detalleEnvase.Length - 1) & vbNewLine & "Porque NO tienen relacionado ningun producto.", Me.WinPopup2)

            End If

            If funcion.VerificarRangoComprobante(TextBox3.Tag, SucCodigo, IpMaquina) = False Then
                Mensaje("Falta agregar el rango de comprobante, por favor Verifique! No se guardó el comprobante", Me.WinPopup1)
                Exit Sub
            End If

            TextBox8.Text = SentTransferenciasProduccion.Insertar(TextBox20.Text, vpcodSucursal, TextBox1.Tag, TextBox2.Tag, _
                                CLng(TextBox3.Tag), TextBox4.Text, Fecha1.FechaCadena, CLng(TextBox5.Tag), TxtMoneda1.TxtMonedaBase, _
                                TxtMoneda2.TxtMonedaBase, EmpCodigo, UsuCodigo, detTransferencias, IpMaquina, TxtMoneda6.TxtMonedaBase, _
                                dtEnvase, actualizarProduccionBalanceado, actualizarProduccionProducto, actualizarProduccionDevolucion, _
                                CODPOLLITO, CODPOLLO, TextBox9.Tag, TextBox10.Tag, iniciarProduccion,
                                iniciarProduccionPolloProductos, ActualizarEntradaInicialPollito, actualizarProduccion,
                                            TextBox14.Tag, TextBox11.Tag, CodTicketBal)

            If TextBox8.Text = 0 Then
                Mensaje("El registro no se ha grabado, vuelva a intentarlo", Me.WinPopup1)
                Exit Sub
            End If

            TextBox4.Tag = funcion.Descripcion_Tabla("NUMTRANSFERENCIA", "TRANFERENCIA", "CODTRANSFERENCIA", TextBox8.Text, EmpCodigo)

            If TextBox4.Text <> TextBox4.Tag Then
                TextBox4.Text = TextBox4.Tag
                Mensaje("Registro grabado con Numero " & TextBox4.Text, Me.WinPopup1)
            Else
                Mensaje("Registro grabado correctamente", Me.WinPopup1)
            End If


                Dim fact_electronica As Int16 = funcion.Validar_Tabla("ELECTRONICO", "TIPOCOMPROBANTE", "CODCOMPROBANTE", TextBox3.Tag, EmpCodigo)
                If fact_electronica = 1 Then


                    FAC_URL = funcion.Descripcion_Tabla("FAC_URL", "VENTASCONFIG", " CODEMPRESA = " & EmpCodigo & "---AVE MARIA", "", EmpCodigo)

                    FacturacionElectronicaServices = New JalreNix.Ws(FAC_URL)
                    Dim impresion As String

                    If usarDestino = True Then


                        impresion = funcion.Descripcion_Tabla("FORMATO_KUDE", "DETPC", "CODSUCURSAL = " & codSucursalPerteneceDestino & " AND CODCOMPROBANTE = " & TextBox3.Tag & " AND IP", IpMaquina, EmpCodigo)
                    Else

                        impresion = funcion.Descripcion_Tabla("FORMATO_KUDE", "DETPC", "CODSUCURSAL = " & codSucursalPertenece & " AND CODCOMPROBANTE = " & TextBox3.Tag & " AND IP", IpMaquina, EmpCodigo)

                    End If
                    Dim aa = CLng(TextBox8.Text)
                    Dim ee As Boolean = FacturacionElectronicaServices.ProcesarLotePorFactura(aa, impresion, CType(EmpCodigo, Short), 1).Result
                    If ee = False Then
                        btn_ReenvioVenta.Enabled = True
                        Me.cmdGrabar.Enabled = False
                        Me.cmdNuevo.Enabled = True
                        btn_ReenvioVenta.Focus()
                        Exit Sub
                    End If

                End If

        Else
            ' MODIFICAR
        End If

        Me.HabilitarBotones()

        Me.cmdNuevo.Focus()
        Me.CargarDatos = True
        If Me.cmdGrabar.Text = "&Grabar Mod." Then
            Me.cmdGrabar.Text = "&Grabar"
        Else
            Call AsignarDataBindsBuscar(CLng(TextBox8.Text))
        End If

        ImprimirComprobante(False)
        Me.Nuevo()


#End Region

    End Sub
    Private Sub IniciarProduccionPollos(ByVal m As String)

        If SentTransferenciasProduccion.IniciarProduccionPollos(TextBox8.Text, TextBox5.Tag, UsuCodigo, EmpCodigo, TextBox2.Tag, TextBox9.Tag, Fecha1.FechaCadena, TxtMoneda1.TxtMonedaBase, TxtMoneda2.TxtMonedaBase, detTransferencias,
                                                               iniciarProduccion, CODPOLLITO) Then

            Mensaje(m, WinPopup1)
            Call AsignarDataBindsBuscar(CLng(TextBox8.Text))
            iniciarProduccion = False
            actualizarProduccion = False
            iniciarProduccionPolloProductos = False
            ActualizarEntradaInicialPollito = False
            actualizarProduccionBalanceado = False
            actualizarProduccionProducto = False
            actualizarProduccionDevolucion = False
        Else
            Mensaje("Producción no actualizada", WinPopup1)
        End If


    End Sub
#End Region

End Class
End Namespace

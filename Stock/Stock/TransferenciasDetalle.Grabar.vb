Imports System.Data.SqlClient
Imports JalreNix
Namespace Stock
Partial Public Class TransferenciasDetalle
    Inherits System.Windows.Forms.Form

    Private Sub Grabar()
        cargarDatosBalanza()
        Dim resultadoTimbrado As Object
        Dim codSucursal As Long
        Dim electronico As Short
        Dim cantidadPollitos, indice As Integer
        Dim esElectronico As Short
        Dim procesado As Boolean
        Dim mensajeError As String

        If TextBox1.Text.Trim().Length = 0 Then
            Principal.Mensaje("Ingrese una Sucursal de Origen", WinPopup1)
            TextBox1.Focus()
        ElseIf TextBox2.Text = "" Then
            Principal.Mensaje("Ingrese Sucursal Destino", WinPopup1)
            TextBox2.Focus()
        ElseIf TextBox3.Text = "" Then
            Principal.Mensaje("Ingrese un Comprobante", WinPopup1)
            TextBox3.Focus()
        Else
            If TextBox3.Text = "315" Then
                If CodTicketBal > 0 Then
                    TextBox14.Tag = Principal.funcion.Validar_Tabla("CODVEHICULO", "VEHICULOS", "CHAPANRO", TextBox14.Text, CStr(Principal.EmpCodigo))
                    If TextBox14.Tag = "0" Then
                        Principal.Mensaje("Verifique los datos del Vehiculo", WinPopup1)
                        Exit Sub
                    End If
                    TextBox11.Tag = Principal.funcion.Validar_Tabla("CODCHOFER", "CHOFERES", "NUMCEDULA", TextBox12.Text, CStr(Principal.EmpCodigo))
                    If TextBox11.Tag = "0" Then
                        Principal.Mensaje("Verifique los datos del Chofer", WinPopup1)
                        Exit Sub
                    End If
                End If
            End If

            If Not IsDate(Fecha1.Text) Then
                Principal.Mensaje("Ingrese una fecha", WinPopup1)
                Fecha1.Focus()
                Exit Sub
            End If
            If Principal.funcion.Validar_Tabla_Sin_Empresa("CODANULADO", "COMPROBANTEANULADOSTOCK C INNER JOIN TIPOCOMPROBANTE TC ON TC.CODCOMPROBANTE = C.CODCOMPROBANTE ", "C.CODCOMPROBANTE = " & TextBox3.Tag & "  " & " AND TC.TRANSFERENCIAS = 1  " & " AND (FECHACOMPROBANTE = '" & Fecha1.Text & "' OR  YEAR(FECHACOMPROBANTE) = " & CDate(Fecha1.Text).Year & ") AND NUMCOMPROBANTE", TextBox4.Text) > 0 Then
                Principal.Mensaje("No se puede usar este Número de comprobante porque ya fue anulado. Favor verifique rango de comprobantes", WinPopup1)
                TextBox4.Text = ""
                TextBox4.Focus()
            Else
                If usarDestino Then
                    codSucursal = codSucursalPerteneceDestino
                Else
                    codSucursal = codSucursalPertenece
                End If

                If TextBox3.Tag = Principal.funcion.Validar_Tabla("CODCOMPROBANTE", "TIPOCOMPROBANTE", "NUMTIPOCOMPRO", "75", CStr(Principal.EmpCodigo)) Then
                    resultadoTimbrado = verificaTimbrado(CLng(TextBox3.Tag), CDate(Fecha1.Text), codSucursal)
                    If resultadoTimbrado IsNot Nothing Then
                        If resultadoTimbrado.ToString().Contains("ERROR:") Then
                            Principal.Mensaje(CStr(resultadoTimbrado), WinPopup1)
                            Exit Sub
                        End If
                    Else
                        Principal.Mensaje("Número de timbrado invalido. Favor verifiquelo en la pantalla Rango comprobantes", WinPopup1)
                        Exit Sub
                    End If
                End If

                If TextBox3.Tag = Principal.funcion.Validar_Tabla("CODCOMPROBANTE", "TIPOCOMPROBANTE", "NUMTIPOCOMPRO", "315", CStr(Principal.EmpCodigo)) Then
                    resultadoTimbrado = verificaTimbrado(CLng(TextBox3.Tag), CDate(Fecha1.Text), codSucursal)
                    If resultadoTimbrado IsNot Nothing Then
                        If resultadoTimbrado.ToString().Contains("ERROR:") Then
                            Principal.Mensaje(CStr(resultadoTimbrado), WinPopup1)
                            Exit Sub
                        End If
                    Else
                        Principal.Mensaje("Número de timbrado invalido. Favor verifiquelo en la pantalla Rango comprobantes", WinPopup1)
                        Exit Sub
                    End If
                End If

                electronico = CShort(sentFuncion.Validar_Tabla("ELECTRONICO", "TIPOCOMPROBANTE", "CODCOMPROBANTE", CStr(TextBox3.Tag), CStr(Principal.EmpCodigo)))
                If electronico = 1 Then
                    If TextBox14.Text = "" Then
                        Principal.Mensaje("Las Transferencias que utlizan comprobantes ELECTRONICO, estos campos no pueden estar vacios", WinPopup1)
                        TextBox14.Focus()
                        Exit Sub
                    End If
                End If

                cantidadPollitos = 0
                indice = 0
                For indice = 0 To detTransferencias.Rows.Count - 1
                    If detTransferencias.Rows(indice)("CodProducto") = Principal.CODPOLLITO Then
                        cantidadPollitos = cantidadPollitos + 1
                    End If
                Next

                If detTransferencias.Rows.Count = cantidadPollitos And Label25.Text = "" And Label23.Text <> "" Then
                    If Principal.funcion.Validar_Tabla("P.CODPRODUCCION", "PRODUCCIONPOLLO P INNER JOIN PRODUCCIONPOLLODETALLE PD ON PD.CODPRODUCCION = P.CODPRODUCCION", "P.FECHAFIN IS NULL  AND CODSUCLOTE = " & TextBox9.Tag & " AND P.CODSUCURSAL", CStr(TextBox2.Tag), CStr(Principal.EmpCodigo)) = 0 Then
                        MsgBox("Esta Transferencia INICIARÁ una producción", MsgBoxStyle.Information)
                        LinkLabel1_LinkClicked(Nothing, Nothing, True)
                    ElseIf Principal.funcion.Validar_Tabla("P.CODPRODUCCION", "PRODUCCIONPOLLO P INNER JOIN PRODUCCIONPOLLODETALLE PD ON PD.CODPRODUCCION = P.CODPRODUCCION", "P.FECHAFIN IS NULL  AND CODSUCLOTE = " & TextBox9.Tag & " AND P.CODSUCURSAL", CStr(TextBox2.Tag), CStr(Principal.EmpCodigo)) > 0 Then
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

                If FlatCheckBox1.Checked And FlatCheckBox1.Text = "Actualizar Producción" And Label25.Text.Length = 0 Then
                    If Label23.Text.Length = 0 Then
                        Principal.Mensaje("Se esta intentanto actualizar una producción. Se necesita lote de destino", Nothing)
                        TextBox9.Focus()
                        Exit Sub
                    End If
                End If

                If TextBox4.Text = "" Then
                    Principal.Mensaje("Ingrese un Número", WinPopup1)
                    TextBox3.Focus()
                ElseIf Not IsDate(Fecha1.FechaCadena) Then
                    Principal.Mensaje("Ingrese una fecha", WinPopup1)
                    Fecha1.Focus()
                ElseIf Not Principal.ControlFechaCierre(Fecha1.FechaCadena) Then
                    Principal.Mensaje("Verifique la Fecha ingresada, debe ser mayor a la Fecha de Cierre actual", WinPopup1)
                    Fecha1.Text = ""
                    Fecha1.Focus()
                ElseIf Principal.funcion.Validar_Tabla("CODTRANSFERENCIA", "TRANFERENCIA", "CODCOMPROBANTE = " & TextBox3.Tag & " " & " AND (FECHATRANSFERENCIA = '" & Fecha1.Text & "' OR  YEAR(FECHATRANSFERENCIA) = " & CDate(Fecha1.Text).Year & ") AND NUMTRANSFERENCIA", TextBox4.Text, CStr(Principal.EmpCodigo)) > 0 Then
                    Principal.Mensaje("Número de comprobante ya existe", WinPopup1)
                    TextBox4.Text = ""
                    TextBox4.Focus()
                ElseIf TextBox5.Text = "" Then
                    Principal.Mensaje("Ingrese una Moneda", WinPopup1)
                    TextBox5.Focus()
                ElseIf TxtMoneda1.Text = "" Then
                    Principal.Mensaje("Ingrese una Cotizacion", WinPopup1)
                    TxtMoneda1.Focus()
                ElseIf Val(TxtMoneda1.Text) = 0 Then
                    Principal.Mensaje("La cotizacion no puede ser 0", WinPopup1)
                    TxtMoneda1.Focus()
                ElseIf TxtMoneda2.Text = "" Then
                    Principal.Mensaje("Ingrese una Cotizacion", WinPopup1)
                    TxtMoneda2.Focus()
                ElseIf Val(TxtMoneda2.Text) = 0 Then
                    Principal.Mensaje("La cotizacion no puede ser 0", WinPopup1)
                    TxtMoneda2.Focus()
                ElseIf detTransferencias.Rows.Count = 0 Then
                    Principal.Mensaje("El comprobante número " & TextBox4.Text & " no contiene lineas de Detalle ", WinPopup1)
                    TextBox6.Focus()
                Else
                    If TextBox3.Text.Trim() = "76" Or TextBox3.Text.Trim() <> "315" Then
                        If detTransferencias.Rows.Count > 18 And EstadoDetalle = 0 Then
                            MsgBox("Ha llegado al Límite de Productos en el Detalle", MsgBoxStyle.Information, "Transferencia de Productos")
                            LimpiarDetalle()
                            TextBox6.Focus()
                            Exit Sub
                        End If
                    End If

                    TxtMoneda3_Validated(Nothing, Nothing)

                    For fila As Integer = 0 To detTransferencias.Rows.Count - 1
                        Dim ultimoInventario As String
                        If Label23.Text.Length > 0 Then
                            ultimoInventario = Principal.funcion.Descripcion_Tabla("ULTIMOINVENTARIO", "PRODUCTOSUCURSAL", " CODSUCURSAL = " & TextBox2.Tag & " AND CODSUCLOTE = " & TextBox9.Tag & " AND CODPRODUCTO = " & detTransferencias.Rows(fila)("CodProducto") & " AND ULTIMOINVENTARIO >  '" & Fecha1.FechaCadena & "' -- ", Fecha1.FechaCadena, Principal.EmpCodigo)
                        Else
                            ultimoInventario = Principal.funcion.Descripcion_Tabla("ULTIMOINVENTARIO", "PRODUCTOSUCURSAL", " CODSUCURSAL = " & TextBox2.Tag & " AND CODPRODUCTO = " & detTransferencias.Rows(fila)("CodProducto") & " AND ULTIMOINVENTARIO >  '" & Fecha1.FechaCadena & "' -- ", Fecha1.FechaCadena, Principal.EmpCodigo)
                        End If
                        If ultimoInventario <> "0" Then
                            MsgBox("Existe un producto con fecha de ultimo inventario posterior a la fecha del Comprobante, favor contacte con un administrador.", MsgBoxStyle.Information, " Advertencia  " & Principal.EmpDescripcion)
                            Exit For
                        End If
                    Next

                    If TextBox10.Text.Trim() <> "" Then
                        If TextBox9.Text.Trim() <> "" Then
                            Principal.Mensaje("El origen ya corresponde a un lote. Verifique!", WinPopup1)
                            TextBox6.Focus()
                            Exit Sub
                        End If
                    End If

                    If actualizarProduccionBalanceado Then
                        If TextBox10.Text.Trim() = "" Then
                            If TextBox9.Text.Trim() = "" Then
                                Principal.Mensaje("Ingrese un lote. Verifique!", WinPopup1)
                                TextBox6.Focus()
                                Exit Sub
                            End If
                        End If
                    End If

                    If TextBox3.Text = "315" Then
                        If TextBox14.Text = "" Or TextBox11.Text = "" Then
                            Principal.Mensaje("En Caso de ser Nota de Remision Electronica " & vbCrLf & "Favor Cargar los Campos de la Chapa y Chofer", WinPopup1)
                            TextBox14.Focus()
                            Exit Sub
                        End If
                    End If

                    esElectronico = CShort(Principal.funcion.Validar_Tabla("ELECTRONICO", "TIPOCOMPROBANTE", "CODCOMPROBANTE", CStr(TextBox3.Tag), CStr(Principal.EmpCodigo)))
                    If esElectronico = 1 Then
                        ConsultaRucPrv(CLng(TextBox14.Tag))
                        If mensajeBw = "INACT" Then
                            Principal.Mensaje("EL Proveedor del vehiculo cuenta con un estado distinto a ACTIVO, la operacion no podra ser grabada", WinPopup1)
                            TextBox14.Focus()
                            Exit Sub
                        End If
                        If mensajeBw = "NO_EXISTE" Then
                            Principal.Mensaje("Los Datos del Proveedor correspondiente no existen en los registros de la SET... favor verificar", WinPopup1)
                            TextBox14.Focus()
                            Exit Sub
                        End If
                    End If

                    mensajeError = ""
                    If cmdGrabar.Text = "&Grabar" Then
                        TextBox8.Text = CStr(SentTransferencias.Insertar(TextBox20.Text, codSucursal, CLng(TextBox1.Tag), CLng(TextBox2.Tag), CLng(TextBox3.Tag), TextBox4.Text, Fecha1.FechaCadena, CLng(TextBox5.Tag), TxtMoneda1.TxtMonedaBase, TxtMoneda2.TxtMonedaBase, Principal.EmpCodigo, Principal.UsuCodigo, detTransferencias, Principal.IpMaquina, TxtMoneda6.TxtMonedaBase, dtEnvase, actualizarProduccionBalanceado, actualizarProduccionProducto, actualizarProduccionDevolucion, Principal.CODPOLLITO, Principal.CODPOLLO, CStr(TextBox9.Tag), CStr(TextBox10.Tag), iniciarProduccion, iniciarProduccionPolloProductos, ActualizarEntradaInicialPollito, actualizarProduccion, CStr(TextBox14.Tag), CStr(TextBox11.Tag), mensajeError, CStr(CodTicketBal), datosBalanza))
                        If CDbl(TextBox8.Text) = 0 Then
                            Principal.Mensaje("El registro no se ha grabado, vuelva a intentarlo", WinPopup1)
                            If mensajeError <> "" Then
                                MsgBox(mensajeError, MsgBoxStyle.Information)
                            End If
                            Exit Sub
                        End If

                        TextBox4.Tag = Principal.funcion.Descripcion_Tabla("NUMTRANSFERENCIA", "TRANFERENCIA", "CODTRANSFERENCIA", TextBox8.Text, Principal.EmpCodigo)
                        If TextBox4.Text <> TextBox4.Tag Then
                            TextBox4.Text = CStr(TextBox4.Tag)
                            Principal.Mensaje("Registro grabado con Numero " & TextBox4.Text, WinPopup1)
                        Else
                            Principal.Mensaje("Registro grabado correctamente", WinPopup1)
                        End If
                            Dim comprobanteElectronico As Short = CShort(Principal.funcion.Validar_Tabla("ELECTRONICO", "TIPOCOMPROBANTE", "CODCOMPROBANTE", CStr(TextBox3.Tag), CStr(Principal.EmpCodigo)))
                            If comprobanteElectronico = 1 Then
                                Dim sistema As New Funcion.Sistema()
                                Principal.FAC_URL = sentFuncion.Descripcion_Tabla("FAC_URL", "VENTASCONFIG", " CODEMPRESA = " & CStr(Principal.EmpCodigo) & "---AVE MARIA", "", Principal.EmpCodigo)
                                Dim formatoKude As String
                                If usarDestino Then
                                    formatoKude = Principal.funcion.Descripcion_Tabla("FORMATO_KUDE", "DETPC", "CODSUCURSAL = " & CStr(codSucursalPerteneceDestino) & " AND CODCOMPROBANTE = " & TextBox3.Tag & " AND IP", Principal.IpMaquina, Principal.EmpCodigo)
                                Else
                                    formatoKude = Principal.funcion.Descripcion_Tabla("FORMATO_KUDE", "DETPC", "CODSUCURSAL = " & CStr(codSucursalPertenece) & " AND CODCOMPROBANTE = " & TextBox3.Tag & " AND IP", Principal.IpMaquina, Principal.EmpCodigo)
                                End If
                                FacturacionElectronicaServices = New JalreNix.Ws(Principal.FAC_URL)
                                procesado = FacturacionElectronicaServices.ProcesarLotePorFactura(CLng(TextBox8.Text), formatoKude, CShort(Principal.EmpCodigo), 1).Result
                                If Not procesado Then
                                    btn_ReenvioVenta.Enabled = True
                                    cmdGrabar.Enabled = False
                                    cmdNuevo.Enabled = True
                                    btn_ReenvioVenta.Focus()
                                    Exit Sub
                                End If
                            End If
                    End If

                    HabilitarBotones()
                    cmdNuevo.Focus()
                    CargarDatos = True
                    If cmdGrabar.Text = "&Grabar Mod." Then
                        cmdGrabar.Text = "&Grabar"
                    Else
                        AsignarDataBindsBuscar(CLng(TextBox8.Text))
                    End If
                    ImprimirComprobante(False)
                    Nuevo()
                End If
            End If
        End If
    End Sub
End Class
End Namespace

Imports JalreNix
Imports SentVentas
Imports Stock.Principal
Imports SentTransferencias

Namespace Stock
Partial Public Class VentasMinoristasCaja
    Inherits System.Windows.Forms.Form

    ' Ventas

    Public Sub validarrucnuevo()

        If Val(TextBox2.Text) <> 0 Or TextBox2.Text.Trim <> "" Then
            Dim dv As String
            Dim ruc, str, numcliente As String
            Dim guion As Integer
            str = ""
            ruc = ""
            ruc = TextBox2.Text.Trim
            guion = ruc.LastIndexOf("-")

            URL = sentFuncion.Descripcion_Tabla("FAC_URL2", "VENTASCONFIG", " CODEMPRESA = " + CStr(EmpCodigo) + "---AVE MARIA", "", EmpCodigo)
            RucConsulta = New RucConsulta(URL)
            Dim datos As RucConsulta.DatosRuc
            Dim cliente As New ClienteRapido
            Dim dirrecion As String

            'CONEXION CON LA API SET ,NO PERMITE CONSULTA ,CONSULTAR CON LOS DATOS DE LA TABLA
            If URL = "" Or URL = "NULL" Then

                'BUSCAR EN LA TABLA

                Label57.Text = ""
                If Val(ruc) >= 1000 Then
                    If guion > 0 Then

                        ruc = TextBox2.Text.Trim.Substring(0, guion)

                    Else
                        ruc = TextBox2.Text.Trim
                    End If
                    ruc = sentFuncion.Descripcion_Tabla("NUMRUC", "LISTARUC", "NUMRUC", ruc, EmpCodigo)
                    If ruc <> "0" Then
                        cliente.Tag = 5
                        cliente.TextBox1.Text = sentFuncion.Descripcion_Tabla("RTRIM(NUMRUC+'-'+CODIGO)", "LISTARUC", "NUMRUC", ruc, EmpCodigo)
                        dirrecion = sentFuncion.Descripcion_Tabla("DENOMINACION", "LISTARUC", "NUMRUC", ruc, EmpCodigo)
                        cliente.TextBox3.Text = dirrecion.Replace(",", "")
                        cliente.ShowDialog()
                        Label57.Text = "SIN_RETORNO"
                        TextBox2.Text = cliente.TextBox1.Text
                    End If
                End If

                Exit Sub
            End If

            If guion > 0 Then
                ruc = ruc.Substring(0, guion)
                datos = RucConsulta.RetornoClienteDatos(ruc, EmpCodigo)
                If datos.Conexion = "EXISTE" Then
                    If datos.EstadoRuc = "ACT" Then

                        cliente.Tag = 5

                        cliente.TextBox1.Text = TextBox2.Text
                        cliente.TextBox3.Text = datos.RazonSocial
                        cliente.ShowDialog()
                        Label57.Text = "ESTADO RUC : " + datos.EstadoRuc
                        TextBox2.Text = cliente.TextBox1.Text

                    ElseIf datos.EstadoRuc = "SUS" Or datos.EstadoRuc = "CAN" Then
                        If Val(ruc) >= 1000 And Val(ruc) <= 80000000 Then

                            cliente.Tag = 5
                            cliente.TextBox1.Text = TextBox2.Text
                            cliente.TextBox3.Text = datos.RazonSocial
                            cliente.ShowDialog()
                            Label57.Text = "ESTADO RUC : " + datos.EstadoRuc
                            TextBox2.Text = cliente.TextBox1.Text

                            Mensaje("El cliente cuenta con un ESTADO : " + datos.EstadoRucTxT + " La facturacion continuaria", WinPopup1)
                            CIUsa_chk = True
                        Else
                            Mensaje("No se puede continuar la FACTURACION ya que el CLIENTE se encuentra en ESTADO " + datos.EstadoRucTxT, WinPopup1)
                            Label57.Text = ""
                            TextBox2.Focus()
                            Exit Sub
                        End If
                    ElseIf datos.EstadoRuc = "CDE" Then

                        MsgBox("El cliente cuenta un ESTADO : " + datos.EstadoRucTxT + "Favor comuniquese con la administracion para verificacion")
                        TextBox2.Focus()
                        Label57.Text = ""
                        Exit Sub
                    End If
                ElseIf datos.Conexion = "No_Existe_Conexion" Or datos.Conexion = "ERROR" Then
                    If Val(ruc) >= 1000 Then

                        Dim rucx As String
                        rucx = ruc
                        rucx = sentFuncion.Descripcion_Tabla("NUMRUC", "LISTARUC", "NUMRUC", rucx, EmpCodigo)
                        If rucx <> "" And rucx <> "0" Then
                            cliente.Tag = 5
                            cliente.TextBox1.Text = sentFuncion.Descripcion_Tabla("RTRIM(NUMRUC+'-'+CODIGO)", "LISTARUC", "NUMRUC", rucx, EmpCodigo)
                            Dim dir As String
                            dir = sentFuncion.Descripcion_Tabla("DENOMINACION", "LISTARUC", "NUMRUC", rucx, EmpCodigo)
                            cliente.TextBox3.Text = dir.Replace(",", "")
                            cliente.ShowDialog()
                            Label57.Text = ""
                            TextBox2.Text = cliente.TextBox1.Text
                        Else

                        End If

                    Else

                    End If

                ElseIf datos.Conexion = "NO_EXISTE" Then
                    Dim rucx As String
                    rucx = ruc
                    rucx = sentFuncion.Descripcion_Tabla("NUMRUC", "LISTARUC", "NUMRUC", ruc, EmpCodigo)
                    If rucx <> "0" Then
                        cliente.Tag = 5
                        cliente.TextBox1.Text = sentFuncion.Descripcion_Tabla("RTRIM(NUMRUC+'-'+CODIGO)", "LISTARUC", "NUMRUC", rucx, EmpCodigo)
                        Dim dir As String
                        dir = sentFuncion.Descripcion_Tabla("DENOMINACION", "LISTARUC", "NUMRUC", rucx, EmpCodigo)
                        cliente.TextBox3.Text = dir.Replace(",", "")
                        cliente.ShowDialog()
                        Label57.Text = ""
                        TextBox2.Text = cliente.TextBox1.Text
                        TextBox2.Focus()
                    Else
                        cliente.Tag = 3
                        Label57.Text = "No existe en la SET"
                        cliente.TextBox1.Text = TextBox2.Text.Trim
                        cliente.ShowDialog()
                        TextBox2.Text = cliente.TextBox1.Text
                        TextBox2.Focus()
                    End If

                End If
            Else
                datos = RucConsulta.RetornoClienteDatos(ruc, EmpCodigo)

                If datos.Conexion = "EXISTE" Then
                    If datos.EstadoRuc = "ACT" Then
                        dv = sentFuncion.getDV(TextBox2.Text)
                        cliente.Tag = 5

                        cliente.TextBox1.Text = TextBox2.Text & "-" & dv
                        cliente.TextBox3.Text = datos.RazonSocial
                        cliente.ShowDialog()
                        Label57.Text = "ESTADO RUC : " + datos.EstadoRuc
                        TextBox2.Text = cliente.TextBox1.Text

                    ElseIf datos.EstadoRuc = "SUS" Or datos.EstadoRuc = "CAN" Then
                        If Val(ruc) >= 1000 And Val(ruc) <= 80000000 Then

                            dv = sentFuncion.getDV(TextBox2.Text)
                            cliente.Tag = 5
                            cliente.TextBox1.Text = TextBox2.Text & "-" & dv
                            cliente.TextBox3.Text = datos.RazonSocial
                            cliente.ShowDialog()
                            Label57.Text = "ESTADO RUC : " + datos.EstadoRuc
                            TextBox2.Text = cliente.TextBox1.Text

                            Mensaje("El cliente cuenta con un ESTADO : " + datos.EstadoRucTxT + " La facturacion continuaria", WinPopup1)
                            CIUsa_chk = True
                        Else
                            Mensaje("No se puede continuar la FACTURACION ya que el CLIENTE se encuentra en ESTADO " + datos.EstadoRucTxT, WinPopup1)
                            Label57.Text = ""
                            TextBox2.Focus()
                            Exit Sub
                        End If
                    ElseIf datos.EstadoRuc = "CDE" Then

                        MsgBox("El cliente cuenta un ESTADO : " + datos.EstadoRucTxT + "Favor comuniquese con la administracion para verificacion")
                        TextBox2.Focus()
                        Label57.Text = ""
                        Exit Sub
                    End If
                ElseIf datos.Conexion = "NO_EXISTE" Then
                    Dim rucx As String
                    rucx = ruc
                    rucx = sentFuncion.Descripcion_Tabla("NUMRUC", "LISTARUC", "NUMRUC", rucx, EmpCodigo)
                    If rucx <> "0" Then

                        cliente.Tag = 5
                        cliente.TextBox1.Text = sentFuncion.Descripcion_Tabla("RTRIM(NUMRUC+'-'+CODIGO)", "LISTARUC", "NUMRUC", rucx, EmpCodigo)
                        Dim dir As String
                        dir = sentFuncion.Descripcion_Tabla("DENOMINACION", "LISTARUC", "NUMRUC", rucx, EmpCodigo)
                        cliente.TextBox3.Text = dir.Replace(",", "")
                        cliente.ShowDialog()
                        Label57.Text = ""
                        TextBox2.Text = cliente.TextBox1.Text
                        TextBox2.Focus()
                    Else
                        cliente.Tag = 3
                        Label57.Text = "No existe en la SET"
                        cliente.TextBox1.Text = TextBox2.Text.Trim
                        cliente.ShowDialog()
                        TextBox2.Text = cliente.TextBox1.Text
                        TextBox2.Focus()

                    End If
                ElseIf datos.Conexion = "No_Existe_Conexion" Or datos.Conexion = "ERROR" Then

                    If Val(ruc) >= 1000 Then

                        Dim rucx As String
                        rucx = ruc
                        rucx = sentFuncion.Descripcion_Tabla("NUMRUC", "LISTARUC", "NUMRUC", rucx, EmpCodigo)
                        If rucx <> "0" Then
                            cliente.Tag = 5
                            cliente.TextBox1.Text = sentFuncion.Descripcion_Tabla("RTRIM(NUMRUC+'-'+CODIGO)", "LISTARUC", "NUMRUC", rucx, EmpCodigo)
                            Dim dir As String
                            dir = sentFuncion.Descripcion_Tabla("DENOMINACION", "LISTARUC", "NUMRUC", rucx, EmpCodigo)
                            cliente.TextBox3.Text = dir.Replace(",", "")
                            cliente.ShowDialog()
                            Label57.Text = ""
                            TextBox2.Text = cliente.TextBox1.Text
                        Else
                            cliente.Tag = 3
                            Label57.Text = "No existe en la SET"
                            cliente.TextBox1.Text = TextBox2.Text.Trim
                            cliente.ShowDialog()
                            TextBox2.Text = cliente.TextBox1.Text
                            TextBox2.Focus()
                        End If

                    Else

                    End If
                End If
            End If
            sentVentas.Insertarlogruc(TextBox2.Text, datos.Conexion & " " & datos.EstadoRuc, "mayorista")
        End If
    End Sub

    Private Sub validarRucAntiguo()
        Dim guion, codcliente As Integer
        Dim identificacion, cedula, rucCliente, naturaleza, rucSdv, rucTexto As String
        Dim datos As RucConsulta.DatosRuc

        If Val(TextBox2.Text.Trim) <> 0 Or TextBox2.Text.Trim <> "" Then
            codcliente = 0
            identificacion = ""
            cedula = ""
            rucCliente = ""
            naturaleza = ""
            rucSdv = ""
            dtDatosCliente.Rows.Clear()
            rucTexto = TextBox2.Text.Trim
            guion = rucTexto.LastIndexOf("-")

            URL = sentFuncion.Descripcion_Tabla("FAC_URL2", "VENTASCONFIG", " CODEMPRESA = " + CStr(EmpCodigo) + "---AVE MARIA", "", EmpCodigo)
            codcliente = CInt(funcion.Descripcion_Tabla("CODCLIENTE", "CLIENTES", "NUMCLIENTE", TextBox2.Text, EmpCodigo))

            If URL = "" Or URL = "NULL" Then
                mensajeBw = "No se puede Realizar la consulta del Estado del Cliente"
                lbl_estado = "SIN RETORNO"
                Exit Sub
            End If

            If codcliente <> 0 Then
                dtDatosCliente = sentVentas.DtDatosClientes(codcliente)
                If dtDatosCliente.Rows.Count > 0 Then
                    Dim fila As Integer = 0
                    For fila = 0 To dtDatosCliente.Rows.Count - 1
                        cedula = CStr(dtDatosCliente.Rows(fila)("CEDULA"))
                        rucCliente = CStr(dtDatosCliente.Rows(fila)("RUC"))
                        naturaleza = CStr(dtDatosCliente.Rows(fila)("NATURALEZA"))
                        rucSdv = CStr(dtDatosCliente.Rows(fila)("RUC_SDV"))
                        identificacion = CStr(dtDatosCliente.Rows(fila)("IDENTIFICACION"))
                    Next

                    If Val(identificacion) <> 16 Then
                        RucConsulta = New RucConsulta(URL)

                        If rucCliente <> "" And cedula = "" Then
                            datos = RucConsulta.RetornoClienteDatos(rucSdv, EmpCodigo)
                        ElseIf rucCliente = "" And cedula <> "" Then
                            guion = cedula.LastIndexOf("-")
                            If guion > 0 Then
                                datos = RucConsulta.RetornoClienteDatos(cedula.Substring(0, guion), EmpCodigo)
                            Else
                                datos = RucConsulta.RetornoClienteDatos(cedula, EmpCodigo)
                            End If
                        ElseIf rucCliente <> "" And cedula <> "" Then
                            datos = RucConsulta.RetornoClienteDatos(rucSdv, EmpCodigo)
                        End If

                        If datos.Conexion = "EXISTE" Then
                            If datos.EstadoRuc = "ACT" Then
                                mensajeBw = "ACT"
                                estado = datos.EstadoRucTxT
                                lbl_estado = datos.EstadoRuc
                                If cedula <> "" Then
                                    Dim dv As String = sentFuncion.getDV(cedula)
                                    Dim cedulaDv As String = cedula & "-" & dv
                                    sentVentas.UpdateCIVenta(codcliente, cedulaDv, EmpCodigo, 0)
                                End If
                            ElseIf datos.EstadoRuc <> "ACT" Then
                                If naturaleza = "1" Or naturaleza = "0" Then
                                    mensajeBw = "Fisico"
                                    If datos.EstadoRuc = "CAN" Or datos.EstadoRuc = "CDE" Then
                                        lbl_estado = datos.EstadoRuc
                                        estado = datos.EstadoRucTxT
                                        If rucSdv <> "" Then
                                            sentVentas.UpdateCIVenta(codcliente, rucSdv, EmpCodigo, 1)
                                        Else
                                            sentVentas.UpdateCIVenta(codcliente, cedula, EmpCodigo, 1)
                                        End If
                                    ElseIf datos.EstadoRuc = "SUS" Then
                                        lbl_estado = datos.EstadoRuc
                                        estado = datos.EstadoRucTxT
                                        If cedula <> "" Then
                                            Dim dv As String = sentFuncion.getDV(cedula)
                                            Dim cedulaDv As String = cedula & "-" & dv
                                            sentVentas.UpdateCIVenta(codcliente, cedulaDv, EmpCodigo, 0)
                                        End If
                                    End If
                                    CIUsa_chk = True
                                    foco = False
                                Else
                                    mensajeBw = "Juridico"
                                    foco = True
                                    lbl_estado = datos.EstadoRuc
                                    estado = datos.EstadoRucTxT
                                End If
                            End If
                        Else
                            If datos.Conexion = "No_Existe_Conexion" Or datos.Conexion = "ERROR" Then
                                mensajeBw = "NULL"
                                lbl_estado = "Consulta Finalizada"
                                Exit Sub
                            End If
                            If datos.Conexion = "NO_EXISTE" Then
                                mensajeBw = "NULL"
                                lbl_estado = "NO EXISTE CONTRIBUYENTE"
                                If rucSdv <> "" Then
                                    sentVentas.UpdateCIVenta(codcliente, rucSdv, EmpCodigo, 1)
                                ElseIf cedula <> "" Then
                                    sentVentas.UpdateCIVenta(codcliente, cedula, EmpCodigo, 1)
                                End If
                                foco = False
                            End If
                        End If
                    End If
                End If
            End If
        End If
    End Sub

    Private Sub btn_ReenvioVenta_Click(sender As Object, e As EventArgs) Handles btn_ReenvioVenta.Click
        Dim Electronico As Short
        Electronico = sentFuncion.Validar_Tabla("ELECTRONICO", "TIPOCOMPROBANTE", "CODCOMPROBANTE", CStr(TextBox3.Tag), EmpCodigo)
        If Electronico = 1 Then
            reenvioventa(TextBox1.Text)
        Else
            Mensaje("No corresponde a un comprobante Electronico" & vbNewLine & "Verifique en RANGO COMPROBANTE ", WinPopup1)
        End If

    End Sub

    Private Sub reenvioventa(numventa As String)

        Dim estado_envio As Boolean
        URL = sentFuncion.Descripcion_Tabla("FAC_URL3", "VENTASCONFIG", " CODEMPRESA = " & EmpCodigo & "---AVE MARIA", "", EmpCodigo)
        ConsultaFactura = New ReEnvio_ReConsulta(URL)
        Dim textoNumVenta, nrosucursal As String
        Dim txtNumVenta, txtNumSucursal, textoNumFact As String
        Dim txtNumFact As String
        Dim respuestaConsulta As ReEnvio_ReConsulta
        textoNumVenta = sentFuncion.Descripcion_Tabla("NUMVENTA", "VENTAS", "CODVENTA", numventa, EmpCodigo)
        If String.IsNullOrEmpty(textoNumVenta) OrElse textoNumVenta = "0" Then
            Mensaje("Seleccione una venta", WinPopup1)
            Exit Sub
        End If
        nrosucursal = textoNumVenta
        txtNumVenta = textoNumVenta.Substring(0, 3)
        txtNumSucursal = nrosucursal.Substring(3, 3)
        textoNumFact = textoNumVenta
        txtNumFact = textoNumFact.Substring(6, 7)

        respuestaConsulta = ConsultaFactura.ConsultaEstadoFactura(txtNumVenta, txtNumSucursal, NroTimbrado, txtNumFact, 1)

        If respuestaConsulta.Resultado <> "0" Then
            If respuestaConsulta.EstadoProceso = "RECHAZADO_REINGRESADO" Then
                sentVentas.RegenerarXML(CLng(numventa), EmpCodigo, 1)
                ' Ventas electronicas
                FAC_URL = sentFuncion.Descripcion_Tabla("FAC_URL", "VENTASCONFIG", " CODEMPRESA = " & EmpCodigo & "---AVE MARIA", "", EmpCodigo)
                FacturacionElectronicaServices = New Ws(FAC_URL)
                Dim formato_KuDE As String
                formato_KuDE = funcion.Descripcion_Tabla("FORMATO_KUDE", "DETPC", "CODSUCURSAL = " & codSucursalPertenece & " AND CODCOMPROBANTE = " & TextBox3.Tag & " AND IP", IpMaquina, EmpCodigo)
                estado_envio = FacturacionElectronicaServices.ProcesarLotePorFactura(CLng(numventa), formato_KuDE, EmpCodigo, 2).Result
                If estado_envio Then
                    Imprimir(False)
                Else
                End If
            ElseIf respuestaConsulta.EstadoProceso = "RECHAZADO" Then
                sentVentas.RegenerarXML(CLng(numventa), EmpCodigo, 1)
                ' Ventas electronicas
                FAC_URL = sentFuncion.Descripcion_Tabla("FAC_URL", "VENTASCONFIG", " CODEMPRESA = " & EmpCodigo & "---AVE MARIA", "", EmpCodigo)
                FacturacionElectronicaServices = New Ws(FAC_URL)
                Dim formato_KuDE As String
                formato_KuDE = funcion.Descripcion_Tabla("FORMATO_KUDE", "DETPC", "CODSUCURSAL = " & codSucursalPertenece & " AND CODCOMPROBANTE = " & TextBox3.Tag & " AND IP", IpMaquina, EmpCodigo)
                estado_envio = FacturacionElectronicaServices.ProcesarLotePorFactura(CLng(numventa), formato_KuDE, EmpCodigo, 2).Result
                If estado_envio Then
                    Imprimir(False)
                Else
                End If
            ElseIf respuestaConsulta.EstadoProceso = "INGRESADO" Then
                SentTransf.UpdateTransfElectronica(Val(numventa), respuestaConsulta.KUDE, respuestaConsulta.ID_ELECTRONICA, respuestaConsulta.CDC,
                                                        respuestaConsulta.XML_FIRMADO, 2)
                TextBox1.Text = numventa
                Imprimir(False)
            ElseIf respuestaConsulta.EstadoProceso = "APROBADO" Then
                SentTransf.UpdateTransfElectronica(Val(numventa), respuestaConsulta.KUDE, respuestaConsulta.ID_ELECTRONICA, respuestaConsulta.CDC,
                                                        respuestaConsulta.XML_FIRMADO, 2)
                TextBox1.Text = numventa
                Imprimir(False)
            Else
                Mensaje("El comprobante cuenta con estado: " & respuestaConsulta.EstadoProceso & vbNewLine & "Ya no puede ser reingresado", WinPopup1)

            End If
        Else
            sentVentas.RegenerarXML(CLng(numventa), EmpCodigo, 1)
            ' Ventas electronicas
            FAC_URL = sentFuncion.Descripcion_Tabla("FAC_URL", "VENTASCONFIG", " CODEMPRESA = " & EmpCodigo & "---AVE MARIA", "", EmpCodigo)
            FacturacionElectronicaServices = New Ws(FAC_URL)
            Dim formato_KuDE As String
            formato_KuDE = funcion.Descripcion_Tabla("FORMATO_KUDE", "DETPC", "CODSUCURSAL = " & codSucursalPertenece & " AND CODCOMPROBANTE = " & TextBox3.Tag & " AND IP", IpMaquina, EmpCodigo)
            estado_envio = FacturacionElectronicaServices.ProcesarLotePorFactura(CLng(numventa), formato_KuDE, EmpCodigo, 2).Result
            If estado_envio Then
            Else
                reintentoEnvios = reintentoEnvios + 1
            End If
            If reintentoEnvios = 3 Then
                reintentoEnvios = 0
                Dim result As DialogResult = MessageBox.Show("No se encuentra conexion en este momento, ¿Desea imprimir una Nota de Entrega de Mercaderías?", "Impresión de Comprobantes", MessageBoxButtons.YesNo, MessageBoxIcon.Question)
                If result = DialogResult.Yes Then
                    Imprimir(True)
                End If
            End If
        End If

    End Sub

    Private Sub Borrar1_Click(sender As Object, e As EventArgs) Handles Borrar1.Click

    End Sub

    Private Sub TxtMoneda33_TextChanged(sender As Object, e As EventArgs) Handles TxtMoneda33.TextChanged

    End Sub

    Private Sub TxtMoneda3_TextChanged(sender As Object, e As EventArgs) Handles TxtMoneda3.TextChanged

    End Sub

    Private Sub TextBox4_Click(sender As Object, e As EventArgs) Handles TextBox4.Click

    End Sub

    Private Sub TxtMoneda4_TextChanged(sender As Object, e As EventArgs) Handles TxtMoneda4.TextChanged

    End Sub

End Class
End Namespace

Namespace Stock
Partial Public Class VentasMayoristas
    Inherits System.Windows.Forms.Form

#Region "CONEXION FACTURA WEB"

#End Region

    Public Sub validarrucnuevo()
        If Val(TextBox2.Text) <> 0 Or TextBox2.Text.Trim <> "" Then

            Dim ruc As String = ""
            Dim dv As String
            Dim posGuion As Integer

            ruc = TextBox2.Text.Trim
            posGuion = ruc.LastIndexOf("-")

            URL = sentFuncion.Descripcion_Tabla("FAC_URL2", "VENTASCONFIG", " CODEMPRESA = " & EmpCodigo & "---AVE MARIA", "", EmpCodigo)
            RucConsulta = New JalreNix.RucConsulta(URL)

            Dim datosRucDevuelto As JalreNix.RucConsulta.DatosRuc

            Using frmCliente As New ClienteRapido

            If URL = "" Or URL = "NULL" Then
                If Val(ruc) >= 1000 Then

                    If posGuion > 0 Then
                        ruc = TextBox2.Text.Trim().Substring(0, posGuion)
                    Else
                        ruc = TextBox2.Text.Trim()
                    End If

                    ruc = sentFuncion.Descripcion_Tabla("NUMRUC", "LISTARUC", "NUMRUC", ruc, EmpCodigo)
                    If ruc <> "0" Then
                        frmCliente.Tag = 5
                        frmCliente.TextBox1.Text = sentFuncion.Descripcion_Tabla("RTRIM(NUMRUC+'-'+CODIGO)", "LISTARUC", "NUMRUC", ruc, EmpCodigo)

                        Dim RazSoc As String = sentFuncion.Descripcion_Tabla("DENOMINACION", "LISTARUC", "NUMRUC", ruc, EmpCodigo)
                        frmCliente.TextBox3.Text = RazSoc.Replace(",", "")
                        frmCliente.ShowDialog()
                        Label57.Text = "SIN_RETORNO"
                        TextBox2.Text = frmCliente.TextBox1.Text
                    End If

                End If
                Label57.Text = ""
                Exit Sub
            End If

            If posGuion > 0 Then

                ruc = ruc.Substring(0, posGuion)
                datosRucDevuelto = RucConsulta.RetornoClienteDatos(ruc, EmpCodigo)
                If datosRucDevuelto.Conexion = "EXISTE" Then
                    If datosRucDevuelto.EstadoRuc = "ACT" Then
                        frmCliente.Tag = 5
                        frmCliente.TextBox1.Text = TextBox2.Text
                        frmCliente.TextBox3.Text = datosRucDevuelto.RazonSocial
                        frmCliente.ShowDialog()
                        Label57.Text = "ESTADO RUC : " & datosRucDevuelto.EstadoRuc
                        TextBox2.Text = frmCliente.TextBox1.Text
                    ElseIf datosRucDevuelto.EstadoRuc = "SUS" Or datosRucDevuelto.EstadoRuc = "CAN" Then
                        If Val(ruc) >= 1000 And Val(ruc) <= 80000000 Then
                            frmCliente.Tag = 5
                            frmCliente.TextBox1.Text = TextBox2.Text
                            frmCliente.TextBox3.Text = datosRucDevuelto.RazonSocial
                            frmCliente.ShowDialog()
                            Label57.Text = "ESTADO RUC : " & datosRucDevuelto.EstadoRuc
                            TextBox2.Text = frmCliente.TextBox1.Text
                            Mensaje("El cliente cuenta con un ESTADO : " & datosRucDevuelto.EstadoRucTxT & " La facturacion continuaria", WinPopup1)
                            CIUsa_chk = True
                        Else
                            Mensaje("No se puede continuar la FACTURACION ya que el CLIENTE se encuentra en ESTADO " & datosRucDevuelto.EstadoRucTxT, WinPopup1)
                            Label57.Text = ""
                            TextBox2.Focus()
                            Exit Sub
                        End If

                    ElseIf datosRucDevuelto.EstadoRuc = "CDE" Then
                        MsgBox("El cliente cuenta un ESTADO : " & datosRucDevuelto.EstadoRucTxT & "Favor comuniquese con la administracion para verificacion")
                        TextBox2.Focus()
                        Label57.Text = ""
                        Exit Sub
                    End If

                ElseIf datosRucDevuelto.Conexion = "No_Existe_Conexion" Or datosRucDevuelto.Conexion = "ERROR" Then
                    If Val(ruc) >= 1000 Then

                        Dim rucTemp As String = ruc
                        rucTemp = sentFuncion.Descripcion_Tabla("NUMRUC", "LISTARUC", "NUMRUC", rucTemp, EmpCodigo)
                        If rucTemp <> "" And rucTemp <> "0" Then

                            frmCliente.Tag = 5
                            frmCliente.TextBox1.Text = sentFuncion.Descripcion_Tabla("RTRIM(NUMRUC+'-'+CODIGO)", "LISTARUC", "NUMRUC", rucTemp, EmpCodigo)

                            Dim RazSoc As String = sentFuncion.Descripcion_Tabla("DENOMINACION", "LISTARUC", "NUMRUC", rucTemp, EmpCodigo)
                            frmCliente.TextBox3.Text = RazSoc.Replace(",", "")
                            frmCliente.ShowDialog()
                            Label57.Text = ""
                            TextBox2.Text = frmCliente.TextBox1.Text
                        End If
                    End If

                ElseIf datosRucDevuelto.Conexion = "NO_EXISTE" Then

                    Dim RucVarTemp As String = ruc
                    RucVarTemp = sentFuncion.Descripcion_Tabla("NUMRUC", "LISTARUC", "NUMRUC", RucVarTemp, EmpCodigo)
                    If RucVarTemp <> "0" Then

                        frmCliente.Tag = 5
                        frmCliente.TextBox1.Text = sentFuncion.Descripcion_Tabla("RTRIM(NUMRUC+'-'+CODIGO)", "LISTARUC", "NUMRUC", RucVarTemp, EmpCodigo)

                        Dim RazSoc As String = sentFuncion.Descripcion_Tabla("DENOMINACION", "LISTARUC", "NUMRUC", RucVarTemp, EmpCodigo)
                        frmCliente.TextBox3.Text = RazSoc.Replace(",", "")
                        frmCliente.ShowDialog()
                        Label57.Text = ""
                        TextBox2.Text = frmCliente.TextBox1.Text
                        TextBox2.Focus()

                    Else
                        frmCliente.Tag = 3
                        Label57.Text = "No existe en la SET"
                        frmCliente.TextBox1.Text = TextBox2.Text.Trim
                        frmCliente.ShowDialog()
                        TextBox2.Text = frmCliente.TextBox1.Text
                        TextBox2.Focus()
                    End If

                End If

            Else

                datosRucDevuelto = RucConsulta.RetornoClienteDatos(ruc, EmpCodigo)

                If datosRucDevuelto.Conexion = "EXISTE" Then

                    If datosRucDevuelto.EstadoRuc = "ACT" Then

                        dv = sentFuncion.getDV(TextBox2.Text)

                        frmCliente.Tag = 5
                        frmCliente.TextBox1.Text = TextBox2.Text & "-" & dv
                        frmCliente.TextBox3.Text = datosRucDevuelto.RazonSocial
                        frmCliente.ShowDialog()
                        Label57.Text = "ESTADO RUC : " & datosRucDevuelto.EstadoRuc
                        TextBox2.Text = frmCliente.TextBox1.Text
                    ElseIf datosRucDevuelto.EstadoRuc = "SUS" Or datosRucDevuelto.EstadoRuc = "CAN" Then
                        If Val(ruc) >= 1000 And Val(ruc) <= 80000000 Then
                            dv = sentFuncion.getDV(TextBox2.Text)

                            frmCliente.Tag = 5
                            frmCliente.TextBox1.Text = TextBox2.Text & "-" & dv
                            frmCliente.TextBox3.Text = datosRucDevuelto.RazonSocial
                            frmCliente.ShowDialog()
                            Label57.Text = "ESTADO RUC : " & datosRucDevuelto.EstadoRuc
                            TextBox2.Text = frmCliente.TextBox1.Text
                            Mensaje("El cliente cuenta con un ESTADO : " & datosRucDevuelto.EstadoRucTxT & " La facturacion continuaria", WinPopup1)
                            CIUsa_chk = True
                        Else
                            Mensaje("No se puede continuar la FACTURACION ya que el CLIENTE se encuentra en ESTADO " & datosRucDevuelto.EstadoRucTxT, WinPopup1)
                            Label57.Text = ""
                            TextBox2.Focus()
                            Exit Sub
                        End If

                    ElseIf datosRucDevuelto.EstadoRuc = "CDE" Then
                        MsgBox("El cliente cuenta un ESTADO : " & datosRucDevuelto.EstadoRucTxT & "Favor comuniquese con la administracion para verificacion")
                        TextBox2.Focus()
                        Label57.Text = ""
                        Exit Sub
                    End If

                ElseIf datosRucDevuelto.Conexion = "NO_EXISTE" Then

                    Dim RucVarTemp As String = ruc

                    RucVarTemp = sentFuncion.Descripcion_Tabla("NUMRUC", "LISTARUC", "NUMRUC", RucVarTemp, EmpCodigo)
                    If RucVarTemp <> "0" Then

                        frmCliente.Tag = 5

                        frmCliente.TextBox1.Text = sentFuncion.Descripcion_Tabla("RTRIM(NUMRUC+'-'+CODIGO)", "LISTARUC", "NUMRUC", RucVarTemp, EmpCodigo)

                        Dim RazSoc As String = sentFuncion.Descripcion_Tabla("DENOMINACION", "LISTARUC", "NUMRUC", RucVarTemp, EmpCodigo)
                        frmCliente.TextBox3.Text = RazSoc.Replace(",", "")

                        frmCliente.ShowDialog()
                        Label57.Text = ""
                        TextBox2.Text = frmCliente.TextBox1.Text
                        TextBox2.Focus()

                    Else
                        frmCliente.Tag = 3
                        Label57.Text = "No existe en la SET"
                        frmCliente.TextBox1.Text = TextBox2.Text.Trim
                        frmCliente.ShowDialog()
                        TextBox2.Text = frmCliente.TextBox1.Text
                        TextBox2.Focus()
                    End If


                ElseIf datosRucDevuelto.Conexion = "No_Existe_Conexion" Or datosRucDevuelto.Conexion = "ERROR" Then
                    If Val(ruc) >= 1000 Then

                        Dim RucVarTemp As String = ruc
                        RucVarTemp = sentFuncion.Descripcion_Tabla("NUMRUC", "LISTARUC", "NUMRUC", RucVarTemp, EmpCodigo)
                        If RucVarTemp <> "0" Then

                            frmCliente.Tag = 5
                            frmCliente.TextBox1.Text = sentFuncion.Descripcion_Tabla("RTRIM(NUMRUC+'-'+CODIGO)", "LISTARUC", "NUMRUC", RucVarTemp, EmpCodigo)

                            Dim RazSoc As String = sentFuncion.Descripcion_Tabla("DENOMINACION", "LISTARUC", "NUMRUC", RucVarTemp, EmpCodigo)
                            frmCliente.TextBox3.Text = RazSoc.Replace(",", "")
                            frmCliente.ShowDialog()
                            Label57.Text = ""
                            TextBox2.Text = frmCliente.TextBox1.Text
                        Else
                            frmCliente.Tag = 3
                            Label57.Text = "No existe en la SET"
                            frmCliente.TextBox1.Text = TextBox2.Text.Trim
                            frmCliente.ShowDialog()
                            TextBox2.Text = frmCliente.TextBox1.Text
                            TextBox2.Focus()
                        End If

                    End If
                End If

            End If
            End Using
            sentVentas.Insertarlogruc(TextBox2.Text, datosRucDevuelto.Conexion & " " & datosRucDevuelto.EstadoRuc, "mayorista")
        End If

    End Sub

    Private Sub validarRucAntiguo()

        If Val(TextBox2.Text.Trim) <> 0 Or TextBox2.Text.Trim <> "" Then

            Dim datosRucDevuelto As JalreNix.RucConsulta.DatosRuc

            Dim posGuion As Integer
            Dim codcliente As Integer = 0
            Dim cedula As String = ""
            Dim ruc As String = ""
            Dim naturaleza As String = ""
            Dim ruc_sdv As String = ""
            Dim identificador As String = ""

            dtDatosCliente.Rows.Clear()

            Dim valor As String = TextBox2.Text.Trim

            posGuion = valor.LastIndexOf("-")

            URL = sentFuncion.Descripcion_Tabla("FAC_URL2", "VENTASCONFIG", " CODEMPRESA = " & EmpCodigo & "---AVE MARIA", "", EmpCodigo)


            codcliente = Principal.funcion.Descripcion_Tabla("CODCLIENTE", "CLIENTES", "NUMCLIENTE", TextBox2.Text, EmpCodigo)

            If URL = "" Or URL = "NULL" Then

                mensajeBw = "No se puede Realizar la consulta del Estado del Cliente"
                lbl_estado = "SIN RETORNO"
                Exit Sub

            End If

            If codcliente <> 0 Then

                dtDatosCliente = sentVentas.DtDatosClientes(codcliente)

                If dtDatosCliente.Rows.Count > 0 Then

                    For i As Integer = 0 To dtDatosCliente.Rows.Count - 1

                        cedula = dtDatosCliente.Rows(i)("CEDULA")
                        ruc = dtDatosCliente.Rows(i)("RUC")
                        naturaleza = dtDatosCliente.Rows(i)("NATURALEZA")
                        ruc_sdv = dtDatosCliente.Rows(i)("RUC_SDV")
                        identificador = dtDatosCliente.Rows(i)("IDENTIFICACION")

                    Next

                    If Val(identificador) <> 16 Then

                        RucConsulta = New JalreNix.RucConsulta(URL)

                        If ruc <> "" And cedula = "" Then
                            datosRucDevuelto = RucConsulta.RetornoClienteDatos(ruc_sdv, EmpCodigo)
                        ElseIf ruc = "" And cedula <> "" Then

                            posGuion = cedula.LastIndexOf("-")
                            If posGuion > 0 Then
                                datosRucDevuelto = RucConsulta.RetornoClienteDatos(cedula.Substring(0, posGuion), EmpCodigo)
                            Else
                                datosRucDevuelto = RucConsulta.RetornoClienteDatos(cedula, EmpCodigo)
                            End If

                        ElseIf ruc <> "" And cedula <> "" Then

                            datosRucDevuelto = RucConsulta.RetornoClienteDatos(ruc_sdv, EmpCodigo)

                        End If

                        If datosRucDevuelto.Conexion = "EXISTE" Then

                            If datosRucDevuelto.EstadoRuc = "ACT" Then

                                mensajeBw = "ACT"
                                estado = datosRucDevuelto.EstadoRucTxT
                                lbl_estado = datosRucDevuelto.EstadoRuc

                                If cedula <> "" Then

                                    Dim dVerificador As String = sentFuncion.getDV(cedula)
                                    Dim cedulaCompleto As String = cedula & "-" & dVerificador

                                    sentVentas.UpdateCIVenta(codcliente, cedulaCompleto, EmpCodigo, 0)

                                End If

                            ElseIf datosRucDevuelto.EstadoRuc <> "ACT" Then

                                If naturaleza = "1" Or naturaleza = "0" Then

                                    mensajeBw = "Fisico"

                                    If datosRucDevuelto.EstadoRuc = "CAN" Or datosRucDevuelto.EstadoRuc = "CDE" Then

                                        lbl_estado = datosRucDevuelto.EstadoRuc
                                        estado = datosRucDevuelto.EstadoRucTxT

                                        If ruc_sdv <> "" Then

                                            sentVentas.UpdateCIVenta(codcliente, ruc_sdv, EmpCodigo, 1)

                                        Else

                                            sentVentas.UpdateCIVenta(codcliente, cedula, EmpCodigo, 1)

                                        End If

                                    ElseIf datosRucDevuelto.EstadoRuc = "SUS" Then

                                        lbl_estado = datosRucDevuelto.EstadoRuc
                                        estado = datosRucDevuelto.EstadoRucTxT

                                        If cedula <> "" Then

                                            Dim dVerificador As String = sentFuncion.getDV(cedula)
                                            Dim cedulaCompleto As String = cedula & "-" & dVerificador

                                            sentVentas.UpdateCIVenta(codcliente, cedulaCompleto, EmpCodigo, 0)

                                        End If

                                    End If

                                    CIUsa_chk = True
                                    foco = False

                                Else

                                    mensajeBw = "Juridico"
                                    foco = True
                                    lbl_estado = datosRucDevuelto.EstadoRuc
                                    estado = datosRucDevuelto.EstadoRucTxT

                                End If

                            End If

                        Else

                            If datosRucDevuelto.Conexion = "No_Existe_Conexion" Or datosRucDevuelto.Conexion = "ERROR" Then

                                mensajeBw = "NULL"
                                lbl_estado = "Consulta Finalizada"
                                Exit Sub

                            ElseIf datosRucDevuelto.Conexion = "NO_EXISTE" Then

                                mensajeBw = "NULL"
                                lbl_estado = "NO EXISTE CONTRIBUYENTE"

                                If ruc_sdv <> "" Then
                                    sentVentas.UpdateCIVenta(codcliente, ruc_sdv, EmpCodigo, 1)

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

    Private Sub bwConsultarRuc_RunWorkerCompleted(ByVal sender As System.Object, ByVal e As System.ComponentModel.RunWorkerCompletedEventArgs)

        Me.cmdGrabar.Visible = True

        If mensajeBw.Trim <> "" Then

            If mensajeBw = "NULL" Then

                Mensaje("Sin Retorno de la SET para la consulta del ESTADO DEL CLIENTE", WinPopup1)
                Label57.Text = lbl_estado

            ElseIf mensajeBw.Trim = "Fisico" Then

                Mensaje("El cliente cuenta con un ESTADO : " & estado & " La facturacion continuaria", WinPopup1)
                Label57.Text = "ESTADO RUC : " & lbl_estado

            ElseIf mensajeBw = "Juridico" Then

                MsgBox("No se puede continuar la FACTURACION ya que el CLIENTE es JURIDICO y se encuentra en ESTADO " & estado)
                Label57.Text = ""
                TextBox2.Focus()

                Exit Sub

            ElseIf mensajeBw = "ACT" Then
                Mensaje("El cliente cuenta con un ESTADO : " & estado & " La facturacion continuaria", WinPopup1)
                Label57.Text = "ESTADO RUC : " & lbl_estado
            Else
                Label57.Text = ""

            End If

        End If

    End Sub

    Private Sub btn_ReenvioVenta_Click(sender As Object, e As EventArgs) Handles btn_ReenvioVenta.Click

        Dim esElectronico As Short
        esElectronico = sentFuncion.Validar_Tabla("ELECTRONICO", "TIPOCOMPROBANTE", "CODCOMPROBANTE", TextBox3.Tag, EmpCodigo)
        If esElectronico = 1 Then
            reenvioventa(TextBox1.Text)
        Else
            Mensaje("No corresponde a un comprobante Electronico" & vbNewLine & "Verifique en RANGO COMPROBANTE ", WinPopup1)
        End If

    End Sub

    Private Sub ConsultaRUC_DoWork(ByVal sender As System.Object, ByVal e As System.ComponentModel.DoWorkEventArgs)

        mensajeBw = ""

        Me.validarRucAntiguo()

    End Sub

    Private Sub reenvioventa(ByVal numventa As String)
        URL = Me.sentFuncion.Descripcion_Tabla("FAC_URL3", "VENTASCONFIG", " CODEMPRESA = " & EmpCodigo & "---AVE MARIA", "", EmpCodigo)
        Me.ConsultaFactura = New JalreNix.ReEnvio_ReConsulta(URL)

        Dim result As Boolean
        Dim num1 As String
        Dim num2 As String
        Dim num3 As String
        Dim descripcionNroComprobante As String = Me.sentFuncion.Descripcion_Tabla("NUMVENTA", "VENTAS", "CODVENTA", numventa, EmpCodigo)
        If descripcionNroComprobante.Length < 13 Then
            Mensaje("No se encontro el numero del comprobante", WinPopup1)
            Exit Sub
        End If
        num1 = descripcionNroComprobante.Substring(0, 3)
        num2 = descripcionNroComprobante.Substring(3, 3)
        num3 = descripcionNroComprobante.Substring(6, 7)
        Dim respuestaEstadoFactura As JalreNix.ReEnvio_ReConsulta = Me.ConsultaFactura.ConsultaEstadoFactura(num1, num2, NroTimbrado, num3, 1)
        If respuestaEstadoFactura.Resultado <> "0" Then
            If respuestaEstadoFactura.EstadoProceso = "RECHAZADO_REINGRESADO" Then
                Me.sentVentas.RegenerarXML(numventa, EmpCodigo, 1)
                FAC_URL = Me.sentFuncion.Descripcion_Tabla("FAC_URL", "VENTASCONFIG", " CODEMPRESA = " & EmpCodigo & "---AVE MARIA", "", EmpCodigo)
                Me.FacturacionElectronicaServices = New JalreNix.Ws(FAC_URL)
                Dim FormatoQuery As String = Principal.funcion.Descripcion_Tabla("FORMATO_KUDE", "DETPC", "CODSUCURSAL = " & Me.codSucursalPertenece & " AND CODCOMPROBANTE = " & Me.TextBox3.Tag & " AND IP", IpMaquina, EmpCodigo)
                result = Me.FacturacionElectronicaServices.ProcesarLotePorFactura(numventa, FormatoQuery, EmpCodigo, 2).Result
                If result Then
                    Me.Imprimir(False)
                End If
            ElseIf respuestaEstadoFactura.EstadoProceso = "RECHAZADO" Then
                Me.sentVentas.RegenerarXML(numventa, EmpCodigo, 1)
                FAC_URL = Me.sentFuncion.Descripcion_Tabla("FAC_URL", "VENTASCONFIG", " CODEMPRESA = " & EmpCodigo & "---AVE MARIA", "", EmpCodigo)
                Me.FacturacionElectronicaServices = New JalreNix.Ws(FAC_URL)
                Dim FormatoQuery As String = Principal.funcion.Descripcion_Tabla("FORMATO_KUDE", "DETPC", "CODSUCURSAL = " & Me.codSucursalPertenece & " AND CODCOMPROBANTE = " & Me.TextBox3.Tag & " AND IP", IpMaquina, EmpCodigo)
                result = Me.FacturacionElectronicaServices.ProcesarLotePorFactura(numventa, FormatoQuery, EmpCodigo, 2).Result
                If result Then
                    Me.Imprimir(False)
                End If
            ElseIf respuestaEstadoFactura.EstadoProceso = "INGRESADO" Then
                Me.SentTranf.UpdateTransfElectronica(CLng(Val(numventa)), respuestaEstadoFactura.KUDE, respuestaEstadoFactura.ID_ELECTRONICA, respuestaEstadoFactura.CDC, respuestaEstadoFactura.XML_FIRMADO, 2)
                Me.TextBox1.Text = numventa
                Me.Imprimir(False)
            ElseIf respuestaEstadoFactura.EstadoProceso = "APROBADO" Then
                Me.SentTranf.UpdateTransfElectronica(CLng(Val(numventa)), respuestaEstadoFactura.KUDE, respuestaEstadoFactura.ID_ELECTRONICA, respuestaEstadoFactura.CDC, respuestaEstadoFactura.XML_FIRMADO, 2)
                Me.TextBox1.Text = numventa
                Me.Imprimir(False)
            Else
                Mensaje("El comprobante cuenta con estado: " & respuestaEstadoFactura.EstadoProceso & vbNewLine & "Ya no puede ser reingresado", WinPopup1)
            End If
        Else
            Me.sentVentas.RegenerarXML(numventa, EmpCodigo, 1)
            FAC_URL = Me.sentFuncion.Descripcion_Tabla("FAC_URL", "VENTASCONFIG", " CODEMPRESA = " & EmpCodigo & "---AVE MARIA", "", EmpCodigo)
            Me.FacturacionElectronicaServices = New JalreNix.Ws(FAC_URL)
            Dim Formato As String = Principal.funcion.Descripcion_Tabla("FORMATO_KUDE", "DETPC", "CODSUCURSAL = " & Me.codSucursalPertenece & " AND CODCOMPROBANTE = " & Me.TextBox3.Tag & " AND IP", IpMaquina, EmpCodigo)
            result = Me.FacturacionElectronicaServices.ProcesarLotePorFactura(numventa, Formato, EmpCodigo, 2).Result

            If Not result Then
                reintentoEnvios += 1
            Else
                Me.TextBox1.Text = numventa
            End If

            If reintentoEnvios = 3 Then
                reintentoEnvios = 0
                Dim dr As DialogResult = MessageBox.Show("No se encuentra conexion en este momento, ¿Desea imprimir una Nota de Entrega de Mercaderías?", "Impresión de Comprobantes", MessageBoxButtons.YesNo, MessageBoxIcon.Question)
                If dr = DialogResult.Yes Then
                    Imprimir(True)
                End If
            End If
        End If

    End Sub

#Region "revisar"

    Private Sub dgDetalle_Navigate(ByVal sender As Object, ByVal ne As System.Windows.Forms.NavigateEventArgs) Handles dgDetalle.Navigate


    End Sub



    Private Sub TextBox9_TextChanged(sender As Object, e As EventArgs) Handles TextBox9.TextChanged

    End Sub

    Private Sub TxtMoneda3_TextChanged(sender As Object, e As EventArgs) Handles TxtMoneda3.TextChanged

    End Sub

#End Region

End Class
End Namespace

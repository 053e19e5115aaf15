' Re-sends a stock transfer's electronic document and checks a vehicle supplier's registry status
' for the transfer detail form. reenviartransf asks the remote service for the document's state,
' then either regenerates and resubmits the XML or stores the approved data, printing in both
' cases. Failed submissions accumulate in intentoReenvios across calls. The supplier check runs as
' background work: ConsultaRUC_DoWork clears mensajeBw and calls ConsultaRucPrv, which leaves a
' status code in mensajeBw and text in mensajeset, and bwConsultarRuc_RunWorkerCompleted turns
' those into a popup.
Imports SentTransferencias
Imports JalreNix

Namespace Stock
Partial Public Class TransferenciasDetalle
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' numtransf is the CODTRANSFERENCIA key, used both to read the stored number and, as Long, to
    ''' regenerate, submit and update the document.
    ''' </summary>
    Private Sub reenviartransf(numtransf As Object)
        Principal.URL = sentFuncion.Descripcion_Tabla("FAC_URL3", "VENTASCONFIG", " CODEMPRESA = " & Principal.EmpCodigo & "---AVE MARIA", "", Principal.EmpCodigo)
        ConsultaFactura = New JalreNix.ReEnvio_ReConsulta(Principal.URL)
        Dim establecimiento, puntoExpedicion, numero As String
        Dim consulta As JalreNix.ReEnvio_ReConsulta
        Dim numTransferencia As String = sentFuncion.Descripcion_Tabla("NUMTRANSFERENCIA", "TRANFERENCIA", "CODTRANSFERENCIA", CStr(numtransf), Principal.EmpCodigo)
        ' The stored number needs at least 13 characters: "0010020000123" splits into "001", "002"
        ' and "0000123"; a shorter value makes Substring throw.
        establecimiento = numTransferencia.Substring(0, 3)
        puntoExpedicion = numTransferencia.Substring(3, 3)
        numero = numTransferencia.Substring(6, 7)
        ' The timbrado lookup keys on TextBox8's text, not numtransf; a blank box is sent as 0.
        Principal.NroTimbrado = Principal.funcion.RecuperarTimbrado("TRANFERENCIA", "CODTRANSFERENCIA", "NROTIMBRADO", CInt(If(TextBox8.Text.Trim() = "", "0", TextBox8.Text.Trim())), Principal.IpMaquina)
        If Principal.NroTimbrado = "-1" Then
            MsgBox("No se encontró el numero de timbrado", MsgBoxStyle.OkOnly)
        Else
            consulta = ConsultaFactura.ConsultaEstadoFactura(establecimiento, puntoExpedicion, Principal.NroTimbrado, numero, 7)
            ' The KUDE format comes from the origin branch first; when that yields "0", the
            ' destination branch's setting is used instead.
            Dim formatoKude As String = Principal.funcion.Descripcion_Tabla("FORMATO_KUDE", "DETPC", "CODSUCURSAL = " & codSucursalPertenece & " AND CODCOMPROBANTE = " & TextBox3.Tag & " AND IP", Principal.IpMaquina, Principal.EmpCodigo)
            If formatoKude = "0" Then
                formatoKude = Principal.funcion.Descripcion_Tabla("FORMATO_KUDE", "DETPC", "CODSUCURSAL = " & codSucursalPerteneceDestino & " AND CODCOMPROBANTE = " & TextBox3.Tag & " AND IP", Principal.IpMaquina, Principal.EmpCodigo)
            End If
            ' A Resultado other than "0" carries a state: rejected documents are regenerated and
            ' resent, approved or entered ones have their KUDE, id, CDC and signed XML saved, and
            ' any other state does nothing here.
            If consulta.Resultado <> "0" Then
                If consulta.EstadoProceso = "RECHAZADO_REINGRESADO" Or consulta.EstadoProceso = "RECHAZADO" Then
                    SentTransferencias2.RegenerarXMLTransf(CLng(numtransf), Principal.EmpCodigo)
                    Principal.FAC_URL = sentFuncion.Descripcion_Tabla("FAC_URL", "VENTASCONFIG", " CODEMPRESA = " & Principal.EmpCodigo & "---AVE MARIA", "", Principal.EmpCodigo)
                    FacturacionElectronicaServices = New JalreNix.Ws(Principal.FAC_URL)
                    enviarComprobante = FacturacionElectronicaServices.ProcesarLotePorFactura(CLng(numtransf), formatoKude, CShort(Principal.EmpCodigo), 1)
                    ImprimirComprobante(False)
                ElseIf consulta.EstadoProceso = "APROBADO" Or consulta.EstadoProceso = "INGRESADO" Then
                    SentTransferencias2.UpdateTransfElectronica(CLng(Val(numtransf)), consulta.KUDE, CLng(consulta.ID_ELECTRONICA), consulta.CDC, consulta.XML_FIRMADO, 1)
                    TextBox8.Text = CStr(numtransf)
                    ImprimirComprobante(False)
                End If
            Else
                ' With Resultado "0" the document is regenerated and submitted, waiting on
                ' .Result; only this branch changes intentoReenvios, resetting it on success and
                ' incrementing it on failure.
                SentTransferencias2.RegenerarXMLTransf(CLng(numtransf), Principal.EmpCodigo)
                Principal.FAC_URL = sentFuncion.Descripcion_Tabla("FAC_URL", "VENTASCONFIG", " CODEMPRESA = " & Principal.EmpCodigo & "---AVE MARIA", "", Principal.EmpCodigo)
                FacturacionElectronicaServices = New JalreNix.Ws(Principal.FAC_URL)
                Dim enviado As Boolean = False
                enviado = FacturacionElectronicaServices.ProcesarLotePorFactura(CLng(numtransf), formatoKude, CShort(Principal.EmpCodigo), 1).Result
                If enviado Then
                    TextBox8.Text = CStr(numtransf)
                    ImprimirComprobante(False)
                    intentoReenvios = 0
                Else
                    intentoReenvios += 1
                End If
            End If
            ' intentoReenvios is a field, so failures count across calls; on the third since the
            ' last reset the counter restarts and the user may print a delivery note through
            ' ImprimirComprobante(True).
            If intentoReenvios = 3 Then
                intentoReenvios = 0
                Dim respuesta As DialogResult = MessageBox.Show("No se encuentra conexion en este momento, ¿Desea imprimir una Nota de Entrega de Mercaderías?", "Impresión de Comprobantes", MessageBoxButtons.YesNo, MessageBoxIcon.Question)
                If respuesta = DialogResult.Yes Then ImprimirComprobante(True)
            End If
        End If
    End Sub

    ''' <summary>
    ''' vehiculo is the vehicle code; the outcome is reported only through mensajeBw and mensajeset.
    ''' </summary>
    Private Sub ConsultaRucPrv(vehiculo As Long)
        Dim propiedad As Short = 0
        Dim codProveedor As String = ""
        Dim ruc As String = ""
        Dim fila As Integer = 0
        Principal.URL = sentFuncion.Descripcion_Tabla("FAC_URL2", "VENTASCONFIG", " CODEMPRESA = " & Principal.EmpCodigo & "---AVE MARIA", "", Principal.EmpCodigo)
        dtDatosProveedorVehiculo.Rows.Clear()
        codProveedor = sentFuncion.Descripcion_Tabla("ISNULL(CODPROVEEDOR,0)", "VEHICULOS", "CODVEHICULO", CStr(vehiculo), Principal.EmpCodigo)
        propiedad = CShort(sentFuncion.Descripcion_Tabla("ISNULL(PROPIEDAD,0)", "VEHICULOS", "CODVEHICULO", CStr(vehiculo), Principal.EmpCodigo))
        Dim datosRuc As JalreNix.RucConsulta.DatosRuc
        ' With no FAC_URL2 configured, mensajeBw keeps whatever value it had before the call.
        If Principal.URL = "" Or Principal.URL = "NULL" Then
            Principal.Mensaje("No existe ", Nothing)
        Else
            ' Only vehicles with PROPIEDAD 0 and a supplier other than "0" are checked; a nonzero
            ' PROPIEDAD clears mensajeBw so no popup appears, and supplier "0" leaves it
            ' unchanged.
            If propiedad = "0" Then
                If codProveedor <> "0" Then
                    dtDatosProveedorVehiculo = Me.SentTransferencias.DtDatosProveedorv(vehiculo, 0)
                    If dtDatosProveedorVehiculo.Rows.Count > 0 Then
                        ' If the supplier query returns several rows, only the last row's RUC_SDV
                        ' is kept.
                        For fila = 0 To dtDatosProveedorVehiculo.Rows.Count - 1
                            ruc = CStr(dtDatosProveedorVehiculo.Rows(fila)("RUC_SDV"))
                        Next
                        RucConsulta = New JalreNix.RucConsulta(Principal.URL)
                        datosRuc = RucConsulta.RetornoClienteDatos(ruc, CShort(Principal.EmpCodigo))
                        ' Conexion "EXISTE" splits on EstadoRuc being "ACT" or not; "NO_EXISTE"
                        ' and any other value store EstadoRucTxT for the message.
                        If datosRuc.Conexion = "EXISTE" Then
                            If datosRuc.EstadoRuc = "ACT" Then
                                mensajeBw = "ACT"
                            ElseIf datosRuc.EstadoRuc <> "ACT" Then
                                mensajeBw = "INACT"
                                mensajeset = datosRuc.EstadoRucTxT
                            End If
                        ElseIf datosRuc.Conexion = "NO_EXISTE" Then
                            mensajeBw = "NO_EXISTE"
                            mensajeset = datosRuc.EstadoRucTxT
                        Else
                            mensajeBw = "ERRORCON"
                            mensajeset = datosRuc.EstadoRucTxT
                        End If
                    Else
                        ' No supplier rows yields "PROPIEDAD", which the completion handler shows
                        ' through its generic branch.
                        mensajeBw = "PROPIEDAD"
                    End If
                End If
            Else
                mensajeBw = ""
            End If
        End If
    End Sub

    ''' <summary>
    ''' cmdGrabar is shown again whatever the result; an empty mensajeBw gives no message, and codes
    ''' other than ACT and INACT fall to the generic text with mensajeset.
    ''' </summary>
    Private Sub bwConsultarRuc_RunWorkerCompleted(sender As Object, e As System.ComponentModel.RunWorkerCompletedEventArgs)
        Me.cmdGrabar.Visible = True
        If mensajeBw.Trim() <> "" Then
            If mensajeBw.Trim() = "ACT" Then
                Principal.Mensaje("Consulta Finalizada Proveedor del vehiculo cuenta con estado ACTIVO", WinPopup1)
            ElseIf mensajeBw.Trim() = "INACT" Then
                Principal.Mensaje("Consulta Finalizada Proveedor del vehiculo con estado distinto a activo ACTIVO, no podra seguir con la operacion Estado = " & mensajeset, WinPopup1)
            Else
                Principal.Mensaje("Consulta Finalizada con Retorno de la SET " & mensajeset, WinPopup1)
            End If
        End If
    End Sub

    Private Sub ConsultaRUC_DoWork(sender As Object, e As System.ComponentModel.DoWorkEventArgs)
        ' Cleared first so a code left from an earlier query is not shown when ConsultaRucPrv sets
        ' none; TextBox14.Tag holds the vehicle code.
        mensajeBw = ""
        ConsultaRucPrv(CLng(TextBox14.Tag))
    End Sub

End Class
End Namespace

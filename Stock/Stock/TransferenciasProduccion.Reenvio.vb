' Resends a production transfer as an electronic document and checks the vehicle and driver fields
' of the transfer form. The resend button confirms the voucher type is electronic, then
' reenviartransf asks the status service about the stored transfer number. Depending on the reply
' it either rebuilds the XML and submits the lot again, or saves the approved data it got back,
' and then prints. intentoReenvios persists across clicks and counts consecutive failed
' submissions. In the vehicle and driver boxes, Tag holds the code and Text the visible value; '*'
' opens a lookup that returns its choice through Campo_clave_tablas and related fields.
Namespace Stock
Partial Public Class TransferenciasProduccion
    Inherits System.Windows.Forms.Form

#Region "Facturacion Electronica"


#End Region

    Private Sub btn_ReenvioVenta_Click(sender As Object, e As EventArgs) Handles btn_ReenvioVenta.Click
        ' The ELECTRONICO flag of the voucher type in TextBox3.Tag decides the path, and only the
        ' value 1 continues.
        Dim esElectronico As Short = funcion.Validar_Tabla("ELECTRONICO", "TIPOCOMPROBANTE", "CODCOMPROBANTE", TextBox3.Tag, EmpCodigo)
        ' The popup is shown before the check, so it also appears for non-electronic vouchers.
        Mensaje("Reenviando Comprobante", WinPopup1)
        If esElectronico = 1 Then
            reenviartransf(TextBox8.Text)
        Else
            Mensaje("No corresponde a un comprobante Electronico" & vbCrLf & "Verifique en RANGO COMPROBANTE ", WinPopup1)
        End If
    End Sub
    ''' <summary>
    ''' numtransf is the transfer code (CODTRANSFERENCIA); it is the key for every lookup and
    ''' submission below.
    ''' </summary>
    Private Sub reenviartransf(numtransf)
        URL = funcion.Descripcion_Tabla("FAC_URL3", "VENTASCONFIG", " CODEMPRESA = " & EmpCodigo & "---AVE MARIA", "", EmpCodigo)
        ' The status client and the submission client below read their endpoints from different
        ' VENTASCONFIG columns, FAC_URL3 and FAC_URL.
        ConsultaFactura = New JalreNix.ReEnvio_ReConsulta(URL)
        Dim respuesta As JalreNix.ReEnvio_ReConsulta
        Dim vnumfactura = funcion.Descripcion_Tabla("NUMTRANSFERENCIA", "TRANFERENCIA", "CODTRANSFERENCIA", numtransf, EmpCodigo)
        ' A stored number shorter than 13 characters stops the resend. It splits as 3 + 3
        ' + 7, so the first 3 are the establishment, the next 3 the emission point and the last 7
        ' the sequence.
        If Len(vnumfactura) < 13 Then
            MsgBox("No se encontró el numero de transferencia")
            Exit Sub
        End If
        ' For example, "0010020000045" gives "001", "002" and "0000045"; characters past the
        ' thirteenth are ignored.
        Dim Establecimiento = vnumfactura.Substring(0, 3)
        Dim PtoEmision = vnumfactura.Substring(3, 3)
        Dim Secuencia = vnumfactura.Substring(6, 7)
        ' The stamp number is looked up with the transfer code typed in TextBox8, or with "0" when
        ' that box is blank.
        NroTimbrado = funcion.RecuperarTimbrado("TRANFERENCIA", "CODTRANSFERENCIA", "NROTIMBRADO", If(TextBox8.Text.Trim = "", "0", TextBox8.Text.Trim), IpMaquina)

        If NroTimbrado = "-1" Then
            MsgBox("No se encontró el numero de timbrado")
            Exit Sub
        End If
        respuesta = ConsultaFactura.ConsultaEstadoFactura(Establecimiento, PtoEmision, NroTimbrado, Secuencia, 7)
        ' The KUDE format is looked up for the origin branch first; a result of "0" falls back to
        ' the destination branch.
        Dim formatokude = funcion.Descripcion_Tabla("FORMATO_KUDE", "DETPC", "CODSUCURSAL = " & codSucursalPertenece & " AND CODCOMPROBANTE = " & TextBox3.Tag & " AND IP" & "", IpMaquina, EmpCodigo)
        If formatokude = "0" Then
            formatokude = funcion.Descripcion_Tabla("FORMATO_KUDE", "DETPC", "CODSUCURSAL = " & codSucursalPerteneceDestino & " AND CODCOMPROBANTE = " & TextBox3.Tag & " AND IP" & "", IpMaquina, EmpCodigo)
        End If

        ' Any result other than "0" carries a state to inspect; states other than the four named
        ' below do nothing. A result of "0" goes to the regenerate-and-submit path further down.
        If respuesta.Resultado <> "0" Then
            If respuesta.EstadoProceso = "RECHAZADO_REINGRESADO" Or respuesta.EstadoProceso = "RECHAZADO" Then

                ' The XML is rebuilt before the lot is sent, so the resubmission carries a fresh
                ' document rather than the rejected one.
                SentTransferencias.RegenerarXMLTransf(numtransf, EmpCodigo)
                FAC_URL = funcion.Descripcion_Tabla("FAC_URL", "VENTASCONFIG", " CODEMPRESA = " & EmpCodigo & "---AVE MARIA", "", EmpCodigo)
                FacturacionElectronicaServices = New JalreNix.Ws(FAC_URL)
                enviarComprobante = FacturacionElectronicaServices.ProcesarLotePorFactura(numtransf, formatokude, EmpCodigo, 1)
                ImprimirComprobante(False)
            ElseIf respuesta.EstadoProceso = "APROBADO" Or respuesta.EstadoProceso = "INGRESADO" Then

                ' An approved or accepted document is not resent. The KUDE, electronic ID, CDC and
                ' signed XML returned by the service are stored on the transfer before printing.
                SentTransferencias.UpdateTransfElectronica(Val(numtransf), respuesta.KUDE, respuesta.ID_ELECTRONICA, respuesta.CDC, respuesta.XML_FIRMADO, 1)
                TextBox8.Text = numtransf
                ImprimirComprobante(False)
            End If
        Else
            SentTransferencias.RegenerarXMLTransf(numtransf, EmpCodigo)
            FAC_URL = funcion.Descripcion_Tabla("FAC_URL", "VENTASCONFIG", " CODEMPRESA = " & EmpCodigo & "---AVE MARIA", "", EmpCodigo)
            FacturacionElectronicaServices = New JalreNix.Ws(FAC_URL)
            ' The Boolean outcome here drives the retry counter; the rejected path above keeps the
            ' return value without checking it.
            Dim ok As Boolean = FacturacionElectronicaServices.ProcesarLotePorFactura(numtransf, formatokude, EmpCodigo, 1).Result
            ' A success resets the counter, so only consecutive failures add up toward the limit.
            If ok = True Then
                TextBox8.Text = numtransf
                ImprimirComprobante(False)
                intentoReenvios = 0
            Else
                intentoReenvios += 1
            End If
            ' On the third consecutive failure, for example clicks that fail 1, 2 and then 3
            ' times, the counter returns to 0 and the user is offered a delivery note instead.
            If intentoReenvios = 3 Then
                intentoReenvios = 0
                Dim DialogResult As DialogResult
                DialogResult = MessageBox.Show("No se encuentra conexion en este momento, ¿Desea imprimir una Nota de Entrega de Mercaderías?", "Impresión de Comprobantes", MessageBoxButtons.YesNo, MessageBoxIcon.Question)
                If DialogResult = Windows.Forms.DialogResult.Yes Then
                    ImprimirComprobante(True)
                End If
            End If
        End If

    End Sub

    Private Sub TextBox4_TextChanged(sender As Object, e As EventArgs) Handles TextBox4.TextChanged

    End Sub

    ''' <summary>
    ''' On leaving the plate box, the vehicle code is resolved from CHAPANRO. The driver's code is
    ''' then read from the vehicle, and the driver's name and ID number are read from CHOFERES.
    ''' </summary>
    Private Sub TextBox14_Validated(sender As Object, e As EventArgs) Handles TextBox14.Validated
        If TextBox14.Text.Trim <> "" Then
            TextBox14.Tag = funcion.Validar_Tabla("CODVEHICULO", "VEHICULOS", "CHAPANRO", TextBox14.Text.Trim, EmpCodigo)
            If TextBox14.Tag > 0 Then
                TextBox11.Tag = funcion.Validar_Tabla("CODCHOFER", "VEHICULOS", "CODVEHICULO", TextBox14.Tag, EmpCodigo)
                TextBox11.Text = funcion.Descripcion_Tabla("DESCHOFER", "CHOFERES", "CODCHOFER", TextBox11.Tag, EmpCodigo)
                TextBox12.Text = funcion.Descripcion_Tabla("NUMCEDULA", "CHOFERES", "CODCHOFER", TextBox11.Tag, EmpCodigo)

            Else
                ' An unknown plate clears the vehicle and driver fields for every voucher type,
                ' but only voucher "315" warns and returns focus.
                TextBox11.Tag = 0
                TextBox12.Tag = 0
                TextBox14.Tag = 0
                TextBox11.Text = ""
                TextBox12.Text = ""
                TextBox14.Text = ""
                If TextBox3.Text = "315" Then
                    Mensaje("Verifique los datos del VEHICULO", WinPopup1)
                    TextBox14.Focus()
                End If
            End If
        Else
            ' A blank plate always shows the message and pulls focus back to the box.
            Mensaje("Ingrese un Transportista", Nothing)
            TextBox14.Focus()
        End If

    End Sub

    Private Sub TextBox14_TextChanged(sender As Object, e As EventArgs) Handles TextBox14.TextChanged

    End Sub

    Private Sub TextBox11_TextChanged(sender As Object, e As EventArgs) Handles TextBox11.TextChanged

    End Sub

    Private Sub TextBox14_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TextBox14.KeyPress

        Dim Key As Short = Asc(e.KeyChar)
        'chapa
        If Key = 13 Then
            ' Pressing Enter with an empty plate on voucher "75" or the electronic remission
            ' voucher clears everything and keeps focus here; otherwise Enter moves on to the
            ' driver box.
            If (TextBox3.Text.Trim = "75" Or TextBox3.Tag = codremisionelectronico) And TextBox14.Text.Trim = "" Then
                Mensaje("Verifique los datos del VEHICULO", WinPopup1)
                TextBox11.Text = ""
                TextBox12.Text = ""
                TextBox14.Text = ""
                TextBox11.Tag = 0
                TextBox12.Tag = 0
                TextBox14.Tag = 0
                TextBox14.Focus()
                Exit Sub
            End If
            TextBox11.Focus()
        End If

        ' Characters missing from StringCadena are turned into 0 and marked handled at the end, so
        ' they never reach the box.
        If InStr(StringCadena, Chr(Key)) = 0 Then
            Key = 0
        Else
            If Key = 42 Then
                ' '*' (42) opens the vehicle search, listing "plate // description" with the
                ' driver name as an extra column.
                Buscar_Tabla("VEHICULOS V INNER JOIN CHOFERES C ON V.CODCHOFER = C.CODCHOFER", "RTRIM(LTRIM(ISNULL(V.CHAPANRO,''))) + ' // ' + RTRIM(LTRIM(ISNULL(V.DESVEHICULO,'')))", "V.CODVEHICULO", "V.NUMVEHICULO", "Buscar Vehiculos", "V.CODEMPRESA = ", "", "", "C.DESCHOFER", "Chofer", "", "", "", "", "", "", "")
                ' Campo_clave_tablas equal to 0 means nothing was picked, and the fields are left
                ' unchanged.
                If Campo_clave_tablas <> 0 Then
                    TextBox14.Tag = Campo_clave_tablas
                    ' The combined search text is reduced with the "//" separator before it is
                    ' shown.
                    TextBox14.Text = funcion.SinSeparador(Campo_descripcion_tablas, "//")
                    TextBox11.Text = Campo1_clave
                    TextBox12.Text = Campo2_clave

                End If
                e.Handled = True
            End If
        End If
        If Key = 0 Then e.Handled = True
    End Sub
    Private Sub TextBox11_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TextBox11.KeyPress

        Dim Key As Short = Asc(e.KeyChar)
        'conductor
        If Key = 13 Then TextBox6.Focus()
        '42 es asterisco
        If InStr(StringCadena, Chr(Key)) = 0 Then
            Key = 0
        Else
            If Key = 42 Then
                ' '*' opens the driver search, with the ID number as the extra column that comes
                ' back in Campo1_clave.
                Buscar_Tabla("CHOFERES", "DESCHOFER", "CODCHOFER", "NUMCHOFER", "Buscar Chofer", "", "", "", "isnull(NUMCEDULA,'')", "Cedula", "", "", "", "", "", "", "")
                If Campo_clave_tablas <> 0 Then
                    TextBox11.Tag = Campo_clave_tablas
                    TextBox11.Text = Campo_descripcion_tablas
                    TextBox12.Text = Campo1_clave
                End If
                ' Focus moves on even when no driver was picked.
                TextBox6.Focus()
            End If
            e.Handled = True
        End If
    End Sub

    Private Sub TxtMoneda8_TextChanged(sender As Object, e As EventArgs) Handles TxtMoneda8.TextChanged

    End Sub

    Private Sub TextBox11_Validated(sender As Object, e As EventArgs) Handles TextBox11.Validated
        Dim codchofer As Int64

        ' The driver is resolved from the ID number in TextBox12, not from the name typed here,
        ' and a match overwrites that name.
        codchofer = funcion.Validar_Tabla("CODCHOFER", "CHOFERES", "NUMCEDULA", TextBox12.Text.Trim, EmpCodigo)
        If codchofer > 0 Then
            TextBox11.Tag = funcion.Validar_Tabla("CODCHOFER", "CHOFERES", "NUMCEDULA", TextBox12.Text.Trim, EmpCodigo)
            TextBox11.Text = funcion.Descripcion_Tabla("DESCHOFER", "CHOFERES", "CODCHOFER", TextBox11.Tag, EmpCodigo)
        Else
            ' Without a match, only voucher "75" or the electronic remission voucher clears the
            ' driver fields and keeps focus; other vouchers keep whatever was typed.
            If (TextBox3.Text.Trim = "75" Or TextBox3.Tag = codremisionelectronico) Then
                Mensaje("Verifique los datos del CHOFER", WinPopup1)
                TextBox11.Text = ""
                TextBox12.Text = ""
                TextBox11.Focus()
            Else

            End If

        End If
    End Sub

End Class
End Namespace

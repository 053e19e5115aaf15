' Voids a sale chosen by voucher type and number and deletes any stock transfer linked to it. For
' electronic voucher types, the void only goes ahead when the tax authority status reads
' RECHAZADO. TextBox4_Validated loads the sale's branch, client, total, currency, detail,
' installments and transfer detail into form fields. Anular then reads those fields, so the number
' must be validated before the button is pressed. The gradient background colors are read from,
' and written back to, ElriVo.xml beside the executable, keyed by the form's Name.
' EnviarCorreoAnulacion builds and sends a cancellation notice email for a given sale and CDC.
Imports System.Xml
Imports System.IO

Namespace Stock
Partial Public Class AnularVentaElectronica

    Dim sentFuncion As New Funcion.Funcion
    Private sentVentas As New SentVentas.Ventas
    Private SentTransferencias As New SentTransferencias.Transferencias
    ''' <summary>
    ''' Branch of the loaded sale. It is set in TextBox4_Validated and reset to 0 by Limpiar.
    ''' </summary>
    Private codSucursal As Long
    Private sentAuditoria As New SentAuditoria.Auditoria
    ''' <summary>
    ''' Sale detail rows passed to sentVentas.Anular. Texto creates it empty, and CargarDetalle
    ''' replaces it when a sale is loaded.
    ''' </summary>
    Dim dtDetalle As DataTable
    ''' <summary>
    ''' Installment rows of the loaded sale, also passed to sentVentas.Anular. It starts as an empty
    ''' table created in Texto.
    ''' </summary>
    Private dtCobranza As DataTable
    ''' <summary>
    ''' Detail of the linked transfer. It is loaded only when CODTRANSFERENCIA &gt; 0 and is later
    ''' handed to EliminarAut.
    ''' </summary>
    Private dtDetalleTransferencia As DataTable

    ''' <summary>
    ''' Color names assigned only in ColorChanged and written to the config file by _Closing.
    ''' </summary>
    Dim color1, color2 As String

    ''' <summary>
    ''' Branch of the sale, read again inside Anular just before the void call.
    ''' </summary>
    Dim sucursal As Long
    ''' <summary>
    ''' Remission linked to the sale. It is only used to warn the user that the remission will also
    ''' be voided.
    ''' </summary>
    Dim codremision As Long
    Dim moneda As Long
    ''' <summary>
    ''' Transfer linked to the sale, read from VENTAS with the value 1 excluded. Any value greater
    ''' than 0 is treated as a transfer to check and delete.
    ''' </summary>
    Dim CODTRANSFERENCIA As Long
    ''' <summary>
    ''' Origin and destination branches, filled from the TRANFERENCIA row inside
    ''' EliminarTransferencia before EliminarAut is called.
    ''' </summary>
    Private sucorigen As Integer = 0
    Private sucdestino As Integer = 0
    Private SentCierreCaja As New SentCierreCaja.CierreCaja

    ''' <summary>
    ''' Repaints with the new gradient and records both color names so _Closing can persist them.
    ''' </summary>
    Private Sub ColorChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TopLeftColor.ColorChanged, BottomRightColor.ColorChanged
        Refresh()
        color1 = TopLeftColor.Color.Name.ToString
        color2 = BottomRightColor.Color.Name.ToString
    End Sub
    ''' <summary>
    ''' Paints a diagonal gradient from TopLeftColor to BottomRightColor over the client area. Any
    ''' exception while building or drawing is ignored, and Finally disposes the brush either way.
    ''' </summary>
    Protected Overrides Sub OnPaintBackground(ByVal e As System.Windows.Forms.PaintEventArgs)
        Dim hBrush As System.Drawing.Brush = Nothing
        Try
            hBrush = New System.Drawing.Drawing2D.LinearGradientBrush(ClientRectangle, TopLeftColor.Color, BottomRightColor.Color, System.Drawing.Drawing2D.LinearGradientMode.ForwardDiagonal)
            e.Graphics.FillRectangle(hBrush, ClientRectangle)
        Catch
        Finally
            If hBrush IsNot Nothing Then hBrush.Dispose()
        End Try
    End Sub
    ''' <summary>
    ''' The gradient is sized from ClientRectangle, so a resize needs a full repaint.
    ''' </summary>
    Private Sub Caja_Resize(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Resize
        Refresh()
    End Sub
    ''' <summary>
    ''' Asks two yes/no questions. If either answer is No, only a warning is shown and loading
    ''' continues. Limpiar clears TextBox3, so "FAC" must be assigned after it. The Validated
    ''' handler is then called directly to resolve "FAC" into its code and description.
    ''' </summary>
    Private Sub Anular_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim CONFIRMACION As System.Windows.Forms.DialogResult = MessageBox.Show("¿Desea anular un comprobante electrónico?", "Confirmación", MessageBoxButtons.YesNo, MessageBoxIcon.Question)
        Dim CONFIRMACION2 As System.Windows.Forms.DialogResult = MessageBox.Show("¿El documento se encuentra rechazado?", "Confirmación", MessageBoxButtons.YesNo, MessageBoxIcon.Question)
        If CONFIRMACION2 = Windows.Forms.DialogResult.No Or CONFIRMACION = Windows.Forms.DialogResult.No Then
            MessageBox.Show("Atención, Esta pantalla es para anular solamente documentos electrónicos rechazados.", "Advertencia", MessageBoxButtons.OK, MessageBoxIcon.Warning)
        End If
            Principal.AsignarEventos(Me)
            Texto()
            Limpiar()
            Configuraciones()
            TextBox3.Text = "FAC"
            TextBox3_Validated(Nothing, Nothing)
            TextBox4.Focus()
    End Sub
    ''' <summary>
    ''' Creates the empty DETALLE and COBRANZA tables so Anular never receives Nothing for them,
    ''' enlarges the key fonts, and hooks Salir to the form's KeyPress.
    ''' </summary>
    Private Sub Texto()
        dtDetalle = New DataTable("DETALLE")
        dtCobranza = New DataTable("COBRANZA")
        Label3.Font = New System.Drawing.Font("Microsoft Sans Serif", 12, System.Drawing.FontStyle.Bold)
        TextBox4.Font = New System.Drawing.Font("Microsoft Sans Serif", 12, System.Drawing.FontStyle.Bold)
        TextBox4.ForeColor = System.Drawing.Color.IndianRed
        Label4.Font = New System.Drawing.Font("Microsoft Sans Serif", 12, System.Drawing.FontStyle.Bold)
        Label5.Font = New System.Drawing.Font("Microsoft Sans Serif", 12, System.Drawing.FontStyle.Bold)
        TxtMoneda4.Font = New System.Drawing.Font("Microsoft Sans Serif", 12, System.Drawing.FontStyle.Bold)
        AddHandler KeyPress, AddressOf Salir
    End Sub
    ''' <summary>
    ''' Resets the inputs to their empty state, where Tag 0 means nothing selected, and restores the
    ''' default number of amount decimals.
    ''' </summary>
    Private Sub Limpiar()
        TextBox3.Tag = 0
        TextBox3.Text = ""
        Label20.Text = ""
        TextBox4.Text = ""
        TextBox1.Tag = 0
        TextBox1.Text = ""
        Label4.Text = ""
        TextBox5.Text = ""
        Label7.Text = ""
        TxtMoneda4.Text = ""
        TxtMoneda4.TxtMonedaDecimales = Principal.CANDECIMALESIMPORTE
        codSucursal = 0
    End Sub
    ''' <summary>
    ''' Loads the color settings. It scans the add elements under configuration/Usuario for keys
    ''' equal to the form Name plus "Color1" or "Color2", and converts each value with
    ''' Color.FromName.
    ''' </summary>
    Public Sub Configuraciones()
        Dim assembly As System.Reflection.Assembly = System.Reflection.Assembly.GetExecutingAssembly()
        Dim Fi As String = assembly.Location
        Dim Di As String = Fi
        Di = Path.GetDirectoryName(Fi)
        Dim temp As FileInfo
        temp = New FileInfo(Di & "\ElriVo.xml")
        Dim doc As XmlDocument = New XmlDocument
        doc.Load(temp.FullName)
        Dim node As XmlNode
        For Each node In doc.Item("configuration").Item("Usuario")
            If node.Name = "add" Then
                If node.Attributes.GetNamedItem("key").Value = Name.ToString &
         "Color1" Then
                    TopLeftColor.Color = Color.FromName(node.Attributes.GetNamedItem("value").Value.ToString)
                End If
                If node.Attributes.GetNamedItem("key").Value = Name.ToString &
         "Color2" Then
                    BottomRightColor.Color = Color.FromName(node.Attributes.GetNamedItem("value").Value.ToString)
                End If
            End If
        Next
    End Sub
    ''' <summary>
    ''' Mirrors Configuraciones. It overwrites the value of each matching existing key with
    ''' color1/color2, then saves the whole file. No new keys are ever added.
    ''' </summary>
    Private Sub _Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles Me.Closing
        Dim assembly As System.Reflection.Assembly = System.Reflection.Assembly.GetExecutingAssembly()
        Dim Fi As String = assembly.Location
        Dim Di As String = Fi
        Di = Path.GetDirectoryName(Fi)
        Dim temp As FileInfo
        temp = New FileInfo(Di & "\ElriVo.xml")
        Dim doc As XmlDocument = New XmlDocument
        doc.Load(temp.FullName)
        Dim node As XmlNode
        For Each node In doc.Item("configuration").Item("Usuario")
            If node.Name = "add" Then
                If node.Attributes.GetNamedItem("key").Value = Name.ToString & "Color1" Then
                    node.Attributes.GetNamedItem("value").Value = color1
                End If
                If node.Attributes.GetNamedItem("key").Value = Name.ToString & "Color2" Then
                    node.Attributes.GetNamedItem("value").Value = color2
                End If
            End If
        Next
        doc.Save(temp.FullName)
    End Sub
    ''' <summary>
    ''' Character code 27 is Escape, which closes the form.
    ''' </summary>
    Private Sub Salir(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If KeyAscii = 27 Then Me.Close()
    End Sub
    Private Sub btAceptar_Click(sender As Object, e As EventArgs) Handles cmdAnular.Click
        Anular()
    End Sub

    ''' <summary>
    ''' Reads the emission time, the receptor (RUC when present, otherwise the document number) and
    ''' the receptor's name from VISTA_CABECERA_VENTA_DE. When no row exists, nothing is sent.
    ''' </summary>
    Public Sub EnviarCorreoAnulacion(codVenta As Long, cdc As String, codComprobanteSet As Integer)

        Dim dtVenta As DataTable = sentFuncion.TraerDataTable("SELECT FECHAHORAEMISION, ISNULL(RucReceptor, numeroDocumentoReceptor) as Receptor, razonSocialReceptor  
FROM VISTA_CABECERA_VENTA_DE WHERE CODVENTA = " & codVenta)
        If dtVenta.Rows.Count > 0 Then
            Dim Receptor As String = dtVenta.Rows(0)("Receptor")
            Dim fechaHoraInicio As String = dtVenta.Rows(0)("FECHAHORAEMISION")
            Dim razonSocialReceptor As String = dtVenta.Rows(0)("razonSocialReceptor")
            Dim tipoDescripcion As String = sentFuncion.Descripcion_Tabla("DESCOMPROBANTE", "COMPROBANTESET", "CODCOMPROBANTESET", codComprobanteSet, Principal.EmpCodigo)
            ' The document number is the 13 characters starting at index 11 of the CDC. For
            ' example, a 44-character CDC yields its 12th through 24th characters. A CDC shorter
            ' than 24 characters makes Substring throw.
            Dim body As String = sentFuncion.GetHTMLBodyCancelacionDE(razonSocialReceptor, cdc, cdc.Substring(11, 13), fechaHoraInicio, Receptor, tipoDescripcion, sentFuncion.Descripcion_Tabla("NROTIMBRADO", "VENTAS", "CODVENTA", codVenta, Principal.EmpCodigo), Principal.EmpDescripcion)
            Dim codigoCliente As Long = sentFuncion.ExecuteScalar("SELECT codcliente from ventas where codventa = " & codVenta & " ")
            ' Recipients come from the sale's client. CC and BCC are single-element arrays taken
            ' from the electronic invoicing mail configuration, and no attachments are added.
            Dim toMails As String = Principal.GetCorreos(codigoCliente)
            Dim correos As New Emailer.Correo
            correos.Destinatario = toMails
            correos.CC = New String() {FacturacionElectronica.Configuracion.ConfiguracionCorreo.CC}
            correos.BCC = New String() {FacturacionElectronica.Configuracion.ConfiguracionCorreo.BCC}
            correos.Asunto = "Notificación de Cancelación de Comprobante Electrónico Nº " & cdc.Substring(11, 13)
            correos.Adjuntos = {}
            correos.Body = body
            correos.Enviar(FacturacionElectronica.Configuracion.ConfiguracionCorreo, True)
        End If

    End Sub

    ''' <summary>
    ''' Returns early when the CODTRANSFERENCIA field is 0, but every query uses the COD argument;
    ''' both callers pass CODTRANSFERENCIA. Deletion is refused when an accounting entry in
    ''' MOVIASIENTOMOVI already references the transfer.
    ''' </summary>
    Public Sub EliminarTransferencia(ByVal COD As Object)

        Dim asenTransfer As String = ""
        If CODTRANSFERENCIA = 0 Then
            Exit Sub
        End If
        If Principal.funcion.Maximo("CODTRANSFERENCIA", "MOVIASIENTOMOVI WHERE CODTRANSFERENCIA = " & COD & " ") > 0 Then
            Principal.Mensaje("No se puede eliminar. Tiene generado el asiento correspondiente", Nothing)
            Exit Sub
        End If
        ' Each Maximo call reads one column of the single transfer row: its number, origin branch
        ' and destination branch. EliminarAut needs all three.
        asenTransfer = sentFuncion.Maximo("NUMTRANSFERENCIA", "TRANFERENCIA WHERE CODTRANSFERENCIA = " & COD & " ")
        sucorigen = sentFuncion.Maximo("CODSUCURSAL", "TRANFERENCIA WHERE CODTRANSFERENCIA = " & COD & " ")
        sucdestino = sentFuncion.Maximo("SUCURSALDESTINO", "TRANFERENCIA WHERE CODTRANSFERENCIA = " & COD & " ")

        ' Uses the transfer detail loaded in TextBox4_Validated and the sale's currency. The
        ' outcome is reported by its own message, separate from the void message.
        If SentTransferencias.EliminarAut(CODTRANSFERENCIA, dtDetalleTransferencia, sucorigen, sucdestino, Principal.UsuCodigo, Principal.EmpCodigo, "", "", 13, moneda, "", asenTransfer, 0) Then
            Principal.Mensaje("Registro de TRANSFERENCIA eliminado correctamente", Nothing)
        Else
            Principal.Mensaje("El  registro de TRANSFERENCIA no se ha eliminado", Nothing)
        End If

    End Sub
    Public Sub CargarDetalle()
        ' Val turns an empty or non-numeric Tag into 0.
        dtDetalle = sentVentas.DsRecorrerDetalle(Val(TextBox4.Tag), 0)
    End Sub

    Public Sub CargaFacturaCobrar()
        dtCobranza = sentVentas.DsRecorrerCuotas(Val(TextBox4.Tag))
    End Sub

    ''' <summary>
    ''' Characters outside the allowed set are swallowed by setting KeyAscii to 0, which marks the
    ''' event handled. Enter with an empty reason shows a warning; otherwise focus moves to the void
    ''' button.
    ''' </summary>
    Private Sub TextBox5_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TextBox5.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        Dim ColCampos = "abcdefghijklmnñopqrstuvwxyzABCDEFGHIJKLMNÑOPQRSTUVWXYZáéíóúÁÉÍÓÚ/&#@0123456789" & Chr(8) & Chr(13) & " *"
        If InStr(ColCampos, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else
            If KeyAscii = 13 Then
                If TextBox5.Text = "" Then
                    Principal.Mensaje("Debe Ingresar un Motivo...", Nothing)
                    Label7.Text = ""
                    TextBox5.Focus()
                Else
                    cmdAnular.Focus()
                End If
            End If
            ' Pressing '*' opens the reason search limited to CODTIPOMOTIVO = 0. The fields are
            ' filled only when a non-zero key is chosen, and the '*' itself is never typed.
            If KeyAscii = 42 Then
                Buscar_Tabla("MOTIVOEMISION", "DESMOTIVOEMISION", "CODMOTIVOEMISION", "NUMMOTIVOEMISION", "Buscar Motivo Anulacion", "CODTIPOMOTIVO = 0 AND 1 = ", "", "", "", "", "", "", "", "", "", "", "")
                If Campo_clave_tablas <> 0 Then
                    TextBox5.Tag = Campo_clave_tablas
                    TextBox5.Text = Campo_numero_tablas
                    Label7.Text = Campo_descripcion_tablas
                End If
                KeyAscii = 0
            End If
        End If
        If KeyAscii = 0 Then e.Handled = True
    End Sub

    ''' <summary>
    ''' Enter moves to the number field. Pressing '*' opens the voucher type search, and a returned
    ''' key of "0" clears the type fields.
    ''' </summary>
    Private Sub TextBox3_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TextBox3.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If KeyAscii = 13 Then TextBox4.Focus()
        If KeyAscii = 42 Then
            Buscar_Tabla("TIPOCOMPROBANTE", "DESCOMPROBANTE", "CODCOMPROBANTE", "NUMTIPOCOMPRO", "Buscar Tipo de Comprobante", "", "", "", "", "", "", "", "", "", "", "", "")
            If Campo_clave_tablas = "0" Then
                TextBox3.Tag = 0
                TextBox3.Text = ""
                Label20.Text = ""
            Else
                TextBox3.Tag = Campo_clave_tablas
                TextBox3.Text = Campo_numero_tablas
                Label20.Text = Campo_descripcion_tablas
            End If
            e.Handled = True
        End If
        If KeyAscii = 0 Then e.Handled = True
    End Sub

    ''' <summary>
    ''' Pressing '*' lists only sales with ESTADO = 0 of the selected voucher type, because ESTADO =
    ''' 1 is what Anular treats as already voided. Only the number is written back; everything else
    ''' is loaded when the field is validated.
    ''' </summary>
    Private Sub TextBox4_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TextBox4.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If KeyAscii = 13 Then TextBox5.Focus()
        If KeyAscii = 42 Then
            Buscar_Tabla("VENTAS V INNER JOIN TIPOCOMPROBANTE T ON V.CODCOMPROBANTE = T.CODCOMPROBANTE INNER JOIN CLIENTES CL ON V.CODCLIENTE = CL.CODCLIENTE", "RTRIM(T.NUMTIPOCOMPRO) + ' ' + RTRIM(V.NUMVENTA) + ' - ' + LTRIM(RTRIM(CL.APELLIDO) + ' ' + RTRIM(CL.NOMBRE))", "V.CODVENTA", "RTRIM(V.NUMVENTATIMBRADO)", "Buscar Venta", "V.ESTADO = 0 AND V.CODCOMPROBANTE = " & TextBox3.Tag & " AND V.CODEMPRESA =", "", "", "CONVERT(VARCHAR(10), V.FECHAVENTA, 103)", "Fecha", "", "", "", "", "", "", "")
            If Campo_clave_tablas = "0" Then
                TextBox4.Text = ""
            Else
                TextBox4.Text = Principal.funcion.Descripcion_Tabla("NUMVENTA", "VENTAS", "CODVENTA", Campo_clave_tablas, Principal.EmpCodigo)
            End If
            e.Handled = True
        End If
        If KeyAscii = 0 Then e.Handled = True
    End Sub

    ''' <summary>
    ''' Up and Down both jump between the type and number fields.
    ''' </summary>
    Private Sub TextBox3_KeyDown(sender As Object, e As KeyEventArgs) Handles TextBox3.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox4.Focus()
            Case Keys.Down
                TextBox4.Focus()
        End Select
    End Sub
    Private Sub TextBox4_KeyDown(sender As Object, e As KeyEventArgs) Handles TextBox4.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox3.Focus()
            Case Keys.Down
                TextBox3.Focus()
        End Select
    End Sub
    ''' <summary>
    ''' In the reason field, Up goes back to the number and Down wraps to the type.
    ''' </summary>
    Private Sub TextBox5_KeyDown(sender As Object, e As KeyEventArgs) Handles TextBox5.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox4.Focus()
            Case Keys.Down
                TextBox3.Focus()
        End Select
    End Sub
    ''' <summary>
    ''' Also invoked directly from Anular_Load with Nothing arguments, so it must not depend on
    ''' sender or e.
    ''' </summary>
    Private Sub TextBox3_Validated(sender As Object, e As EventArgs) Handles TextBox3.Validated
        Principal.Mensaje(sentFuncion.validacion_codigo_tabla_dependiente(cmdAnular, TextBox3, Label20, "CODCOMPROBANTE", "TIPOCOMPROBANTE", "DESCOMPROBANTE", "NUMTIPOCOMPRO", Principal.EmpCodigo), Nothing)
    End Sub
    ''' <summary>
    ''' Validar_Tabla is called twice: first as a truth test, then for its value, which becomes the
    ''' reason code in Tag. The typed text is then normalized to the stored number, and the
    ''' description is shown.
    ''' </summary>
    Private Sub TextBox5_Validated(sender As Object, e As EventArgs) Handles TextBox5.Validated
        If Principal.funcion.Validar_Tabla("CODMOTIVOEMISION", "MOTIVOEMISION", "NUMMOTIVOEMISION", TextBox5.Text, Principal.EmpCodigo, "") Then
            TextBox5.Tag = Principal.funcion.Validar_Tabla("CODMOTIVOEMISION", "MOTIVOEMISION", "NUMMOTIVOEMISION", TextBox5.Text, Principal.EmpCodigo, "")
            TextBox5.Text = Principal.funcion.Descripcion_Tabla("NUMMOTIVOEMISION", "MOTIVOEMISION", "CODMOTIVOEMISION", TextBox5.Tag, Principal.EmpCodigo)
            Label7.Text = Principal.funcion.Descripcion_Tabla("DESMOTIVOEMISION", "MOTIVOEMISION", "CODMOTIVOEMISION", TextBox5.Tag, Principal.EmpCodigo)
        Else
            Principal.Mensaje("EL MOTIVO NO CORRESPONDE PARA UNA ANULACION", Nothing)
        End If
        If TextBox5.Text = "" Then
            Principal.Mensaje("Debe Ingresar un Motivo...", Nothing)
            Label7.Text = ""
            TextBox5.Focus()
        Else
            cmdAnular.Focus()
        End If
    End Sub
    ''' <summary>
    ''' When more than one non-voided sale of this type shares the typed number, a chooser
    ''' restricted to that number lets the user pick one. Its key becomes TextBox4.Tag.
    ''' </summary>
    Private Sub TextBox4_Validated(sender As Object, e As EventArgs) Handles TextBox4.Validated
        Dim Label30 As New Label
        Dim ValCan As String
        If sentFuncion.TraeImporte("count(CODVENTA)", "VENTAS", "ESTADO = 0 and CODCOMPROBANTE = " & TextBox3.Tag & " and NUMVENTA", TextBox4.Text.Trim, Principal.EmpCodigo) > 1 Then
            Principal.Mensaje("Hay mas de 1 venta con el mismo número", Nothing)
            Buscar_Tabla("VENTAS V inner join TIPOCOMPROBANTE T on V.CODCOMPROBANTE = T.CODCOMPROBANTE inner join CLIENTES CL on V.CODCLIENTE = CL.CODCLIENTE", "ltrim(rtrim(CL.APELLIDO) + ' ' + rtrim(CL.NOMBRE))", "V.CODVENTA", "RTRIM(V.NUMVENTA)", "VENTAS con número: " & TextBox4.Text.Trim, "V.ESTADO = 0 and V.CODCOMPROBANTE = " & TextBox3.Tag & " and V.NUMVENTA = '" & TextBox4.Text.Trim.Replace("'", "''") & "' and V.CODEMPRESA =", "", "", "rtrim(T.NUMTIPOCOMPRO)", "Tipo de Comprobante", "convert(varchar(10), V.FECHAVENTA, 103)", "Fecha", "", "", "", "", "")
            If Campo_clave_tablas <> 0 Then TextBox4.Tag = Campo_clave_tablas
            codremision = sentFuncion.Maximo("CODREMISION", "REMISION WHERE CODVENTA = " & TextBox4.Tag & " ")
            If codremision > 0 Then
                ValCan = "Esta Factura ya cuenta con una REMISION la cual se anulara!!!"
                MessageBox.Show(ValCan)
            End If
            CODTRANSFERENCIA = sentFuncion.Maximo("CODTRANSFERENCIA", "VENTAS WHERE CODTRANSFERENCIA <> 1 AND CODVENTA = " & TextBox4.Tag & " ")
            If CODTRANSFERENCIA > 0 Then
                ValCan = "Esta Factura ya cuenta con una TRANSFERENCIA la cual se ELIMINARA!!!"
                MessageBox.Show(ValCan)
            End If
        Else
            Principal.Mensaje(sentFuncion.validacion_codigo_tabla_dependiente(cmdAnular, TextBox4, Label30, "CODVENTA", "VENTAS", "NUMVENTA", "ESTADO = 0 AND NUMVENTA", Principal.EmpCodigo), Nothing)
        End If

        ' A non-empty number loads everything Anular later reads: the branch, client, total,
        ' currency, detail, installments and, when linked, the transfer detail. An empty number
        ' clears the form.
        If TextBox4.Text <> "" Then
            codremision = sentFuncion.Maximo("CODREMISION", "REMISION WHERE  CODVENTA = " & TextBox4.Tag & " ")
            If codremision > 0 Then
                ValCan = "Esta Factura ya cuenta con una REMISION la cual se anulara!!!"
                MessageBox.Show(ValCan)
            End If
            CODTRANSFERENCIA = sentFuncion.Maximo("CODTRANSFERENCIA", "VENTAS WHERE CODTRANSFERENCIA <> 1 AND CODVENTA = " & TextBox4.Tag & " ")
            If CODTRANSFERENCIA > 0 Then
                ValCan = "Esta Factura ya cuenta con una TRANSFERENCIA la cual se ELIMINARA!!!"
                MessageBox.Show(ValCan)
            End If

            codSucursal = sentFuncion.Validar_Tabla("CODSUCURSAL", "VENTAS", "CODVENTA", Val(TextBox4.Tag), Principal.EmpCodigo, "")
            TextBox1.Tag = sentFuncion.Validar_Tabla("CODCLIENTE", "VENTAS", "CODVENTA", Val(TextBox4.Tag), Principal.EmpCodigo, "")
            TextBox1.Text = sentFuncion.Descripcion_Tabla("NUMCLIENTE", "CLIENTES", "CODCLIENTE", Val(TextBox1.Tag), Principal.EmpCodigo)
            Label4.Text = sentFuncion.Descripcion_Tabla("LTRIM(RTRIM(APELLIDO)+' '+RTRIM(NOMBRE))", "CLIENTES", "CODCLIENTE", Val(TextBox1.Tag), Principal.EmpCodigo)
            TxtMoneda4.Text = sentFuncion.Descripcion_Tabla("''), (TOTALEXENTA + TOTALGRAVADA + TOTALIVA - TOTALDESCUENTO", "VENTAS", "CODVENTA", Val(TextBox4.Tag), Principal.EmpCodigo)
            moneda = Principal.funcion.Validar_Tabla("CODMONEDA", "VENTAS", "CODVENTA", TextBox4.Tag, Principal.EmpCodigo, "")
            ' A currency whose DECIMALES is 0 shows the total with no decimals. Any other value
            ' uses Principal.CANDECIMALESIMPORTE.
            If Principal.funcion.Descripcion_Tabla("DECIMALES", "MONEDA", "CODMONEDA", moneda, Principal.EmpCodigo) = 0 Then
                TxtMoneda4.TxtMonedaDecimales = 0
            Else
                TxtMoneda4.TxtMonedaDecimales = Principal.CANDECIMALESIMPORTE
            End If
            TxtMoneda4.TextoSQL(TxtMoneda4.Text)
            CargarDetalle()
            CargaFacturaCobrar()
            ' The transfer detail is replaced only when a transfer exists. With no transfer, the
            ' previous table is kept, but it is never used because EliminarTransferencia exits on
            ' CODTRANSFERENCIA = 0.
            If CODTRANSFERENCIA > 0 Then dtDetalleTransferencia = SentTransferencias.DsRecorrerDetalle(CODTRANSFERENCIA)

        Else
            Limpiar()
        End If
    End Sub

    Private Sub TextBox5_TextChanged(sender As Object, e As EventArgs) Handles TextBox5.TextChanged

    End Sub

    Private Sub TextBox3_TextChanged(sender As Object, e As EventArgs) Handles TextBox3.TextChanged

    End Sub

    Private Sub TextBox4_TextChanged(sender As Object, e As EventArgs) Handles TextBox4.TextChanged

    End Sub

    ''' <summary>
    ''' The guards run in order, and the first match shows its message and stops. They check for
    ''' missing inputs, a sale already voided (ESTADO = 1), applied collections, an accounting
    ''' entry, inclusion in the sales book (either table), an active return, and an accounting entry
    ''' on the linked transfer.
    ''' </summary>
    Private Async Sub Anular()
        Dim fecha As String = Principal.funcion.Descripcion_Tabla("CONVERT(VARCHAR(10),GETDATE(),103)) AS DESCRIPCION ----", "---LOCO", "---LOCO", 0, 1)
        Dim cod As Long = 0
        Dim num As String = ""
        If TextBox3.Text = "" Then
            Principal.Mensaje("Ingrese un Comprobante", Nothing)
            TextBox3.Focus()
        ElseIf TextBox4.Text = "" Then
            Principal.Mensaje("Ingrese un Número", Nothing)
            TextBox4.Focus()
        ElseIf TextBox5.Text = "" Then
            Principal.Mensaje("Ingrese un Motivo de Anulacion", Nothing)
            TextBox5.Focus()
        ElseIf sentFuncion.Validar_Tabla("ESTADO", "VENTAS", "CODVENTA", Val(TextBox4.Tag), Principal.EmpCodigo, "") = 1 Then
            Principal.Mensaje("Esta factura ya está anulada", Nothing)
            TextBox3.Focus()
        ElseIf sentFuncion.Maximo("CODVENTA", "FACTURAAFECTADA WHERE CODVENTA = " & Val(TextBox4.Tag) & " ") > 0 Then
            Principal.Mensaje("Esta venta no se puede anular porque ya tiene cobros aplicados", Nothing)
            TextBox3.Focus()
        ElseIf sentFuncion.Maximo("CODVENTA", "MOVIASIENTOMOVI WHERE CODVENTA = " & Val(TextBox4.Tag) & " ") > 0 Then
            Principal.Mensaje("Esta venta no se puede anular porque ya fue generado el asiento correspondiente", Nothing)
            TextBox3.Focus()
        ElseIf sentFuncion.Maximo("CODVENTA", "CONVENTAS WHERE CODVENTA = " & Val(TextBox4.Tag) & " ") > 0 Then
            Principal.Mensaje("Esta venta no se puede anular porque ya fue generado en el Libro de Ventas", Nothing)
            TextBox3.Focus()
        ElseIf sentFuncion.Maximo("CODVENTA", "VENTAS WHERE CODVENTA = " & Val(TextBox4.Tag) & " And CODCONVENTAS Is NOT NULL ") > 0 Then
            Principal.Mensaje("Esta venta no se puede anular porque ya fue generado en el Libro de Ventas", Nothing)
            TextBox3.Focus()
        ElseIf sentFuncion.Maximo("CODVENTA", "DEVOLUCION WHERE CODVENTA = " & Val(TextBox4.Tag) & " AND ESTADO=0 AND CODVENTA Is NOT NULL ") > 0 Then
            Principal.Mensaje("Esta venta no se puede anular porque existe una Devolución", Nothing)
            TextBox3.Focus()
        ElseIf CODTRANSFERENCIA <> 0 AndAlso Principal.funcion.Maximo("CODTRANSFERENCIA", "MOVIASIENTOMOVI WHERE CODTRANSFERENCIA = " & CODTRANSFERENCIA & " ") > 0 Then
            Principal.Mensaje("No se puede anular. La transferencia tiene generado el asiento correspondiente", Nothing)
            TextBox3.Focus()
        Else
            sucursal = Principal.funcion.Validar_Tabla("CODSUCURSAL", "VENTAS", "CODVENTA", TextBox4.Tag, Principal.EmpCodigo, "")
            If MsgBox("¿Estás seguro de anular este comprobante?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, "Anular") = vbYes Then
                ' Resolves the sale's voucher type to decide whether the tax authority status must
                ' be checked.
                Dim codcomp As Integer = sentFuncion.Descripcion_Tabla("CODCOMPROBANTE", "VENTAS", "CODVENTA =" & TextBox4.Tag & " -----", 1, 1)
                Dim tipoElectronico As Integer = sentFuncion.Descripcion_Tabla("ISNULL(ELECTRONICO,0)", "TIPOCOMPROBANTE", "CODCOMPROBANTE", codcomp, Principal.EmpCodigo)
                ' The integer flag is used as a Boolean, so any non-zero ELECTRONICO value takes
                ' the electronic path.
                If tipoElectronico Then
                    ' ISNULL makes a null ESTADOSET read as 'Pendiente', so it lands in the
                    ' pending branch.
                    Dim respuestaSet As String = sentFuncion.Descripcion_Tabla("ISNULL(ESTADOSET,'Pendiente')", "VENTASDE", "CODVENTA =" & TextBox4.Tag & " -----", 1, 1)
                    If respuestaSet <> Nothing Then
                        ' Only a trimmed, case-insensitive RECHAZADO allows the void. Pending and
                        ' approved documents each get their own explanation, and any other status
                        ' is refused.
                        If respuestaSet.ToUpper.Trim = "RECHAZADO" Then
                            ' The linked transfer is deleted only after a successful void, and the
                            ' form is cleared afterwards. When the void fails, the transfer is
                            ' left untouched.
                            If sentVentas.Anular(TextBox4.Tag, sucursal, dtDetalle, dtCobranza, TextBox3.Tag, Principal.EmpCodigo, TextBox4.Text, moneda, "", "", "", TextBox1.Tag, Label4.Text, TxtMoneda4.TxtMonedaBase, TextBox2.Tag, TextBox5.Tag) = True Then
                                Principal.Mensaje("Comprobante anulado correctamente", Nothing)
                                If CODTRANSFERENCIA <> 0 Then EliminarTransferencia(CODTRANSFERENCIA)
                                Limpiar()
                            Else
                                Principal.Mensaje("Comprobante no ha sido anulado", Nothing)
                            End If
                        ElseIf respuestaSet.ToUpper.Trim = "PENDIENTE" Then
                            MsgBox("El comprobante esta 'Pendiente', aún no puede anularse")
                        ElseIf respuestaSet.ToUpper.Trim = "APROBADO" Then
                            MsgBox("El comprobante se encuentra 'Aprobado' debe anularse en el módulo de 'Anulación de Ventas'")
                        Else
                            MsgBox("El comprobante no esta 'Rechazado', no se puede anular en este módulo")
                        End If
                    Else
                        MsgBox("El comprobante aún no tiene una respuesta de la SET")
                    End If
                Else
                    ' Non-electronic voucher types are voided directly, with no status check but
                    ' with the same transfer cleanup.
                    If sentVentas.Anular(TextBox4.Tag, sucursal, dtDetalle, dtCobranza, TextBox3.Tag, Principal.EmpCodigo, TextBox4.Text, moneda, "", "", "", TextBox1.Tag, Label4.Text, TxtMoneda4.TxtMonedaBase, TextBox2.Tag, TextBox5.Tag) = True Then
                        Principal.Mensaje("Comprobante anulado correctamente", Nothing)
                        If CODTRANSFERENCIA <> 0 Then EliminarTransferencia(CODTRANSFERENCIA)
                        Limpiar()
                    Else
                        Principal.Mensaje("Comprobante no ha sido anulado", Nothing)
                    End If
                End If
            End If
            ' Focus returns to the voucher type after every confirmation answer, whether the void
            ' succeeded or not.
            TextBox3.Focus()
        End If
    End Sub

End Class
End Namespace

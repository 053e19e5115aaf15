' Supports the cash-sale form: it starts a new sale, prepares an existing sale for modification,
' draws a highlight outline around a chosen control, and emails a cancellation notice for an
' electronic document. Nuevo clears the form and reloads the branch, sales settings, default VAT
' and default currency before focus goes to the voucher-type box. Modificar runs a chain of
' database checks, and only when all of them pass and the user confirms does it switch the form
' into modify mode. EnviarCorreoAnulacion reads receiver data from a view and sends an HTML notice
' built from the CDC.
Imports System.Data.SqlClient
Imports FacturacionElectronica
Imports FacturacionElectronica.Configuracion
Imports FacturacionElectronica.DE
Imports FacturacionElectronica.WsdlService
Imports TextConta
Namespace stock
Partial Public Class VentasCaja
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' ctl is late-bound and must expose Location, Width and Height. The six lines form a
    ''' tab-shaped outline. For a control at (100,50) that is 80 wide: Linea1 runs down x=98 from
    ''' y=25 to 70, Linea2 runs along y=69, Linea6 runs across the top from x=98 to 162, Linea5
    ''' drops at x=162 to y=50, Linea4 steps right to x=179, and Linea3 runs down the right edge.
    ''' </summary>
    Public Sub MoverLinea(ByVal ctl As Object, ByVal Mostrar As Boolean)
        Linea1.BringToFront()
        Linea2.BringToFront()
        Linea3.BringToFront()
        Linea4.BringToFront()
        Linea5.BringToFront()
        Linea6.BringToFront()

        Linea1.Visible = Mostrar
        Linea2.Visible = Mostrar
        Linea3.Visible = Mostrar
        Linea4.Visible = Mostrar
        Linea5.Visible = Mostrar
        Linea6.Visible = Mostrar

        Linea1.SetBounds(ctl.Location.X - 2, ctl.Location.Y - 25, 3, 45)
        Linea2.SetBounds(ctl.Location.X - 2, ctl.Location.Y + 19, ctl.Width + 4, 3)

        Linea3.SetBounds(ctl.Location.X + ctl.Width - 1, ctl.Location.Y - 2, 3, ctl.Height + 2)
        Linea4.SetBounds(ctl.Location.X + ctl.Width - 16, ctl.Location.Y - 2, 15, 3)
        Linea5.SetBounds(ctl.Location.X + ctl.Width - 18, ctl.Location.Y - 25, 3, 25)
        Linea6.SetBounds(ctl.Location.X - 2, ctl.Location.Y - 25, ctl.Width - 16, 3)
    End Sub

    Private Sub Nuevo()
        ' Both clears run first, so the branch, currency and default values set below are not
        ' wiped afterward.
        limpiar()

        limpiarDetalle()

        TextBox3.Enabled = True
        TextBox17.Text = sentFuncion.Descripcion_Tabla("NUMSUCURSAL", "SUCURSAL", "CODSUCURSAL", Principal.SucCodigo, Principal.EmpCodigo)
        TextBox17.Tag = Principal.SucCodigo
        Label31.Text = Principal.SucDescripcion

        CargarVentasConfig()

        ' A value of 0 locks price editing in TxtMoneda4; any other value unlocks it. The flag is
        ' checked after CargarVentasConfig has run.
        If ModificaPrecio = 0 Then
            TxtMoneda4.ReadOnly = True
        Else
            TxtMoneda4.ReadOnly = False
        End If

        ' An existing date is kept; the current date is used only when the box is empty.
        If TextBox5.Text = "" Then
            TextBox5.Text = funFecha()
        End If

        IvaPredeterminado()
        MonedaPredeterminada()

        TxtMoneda17.Text = 0

        ' The discount field can be edited only when CALCDESC is 1.
        If Principal.CALCDESC = 1 Then
            TxtMoneda17.ReadOnly = False
        Else
            TxtMoneda17.ReadOnly = True
        End If

        ' These boxes hold method names as plain text, not values.
        txtFocus.Text = "agregarNuevoDetalle()"
        textfocus2.Text = "agregarcuotas()"
        TextBox8.Text = 0
        Estado = 0

        TextBox11.Text = 1

        TextBox13.Text = 0

        DeshabilitarBotones()
        cmdGrabar.Text = "&Grabar"
        CheckBox1.Enabled = False
        btnEnviar.Visible = False


        TextBox3.Focus()
    End Sub

    Private Sub MonedaPredeterminada()
        ' The inner Try discards any load error. The Finally block then reports a missing default
        ' currency, both on a failure and when no row was found.
        Try
            Try
                Dim ds As New DataSet
                ds = sentFuncion.Predeterminado("CODMONEDA", "NUMMONEDA", "DESMONEDA", "MONEDA", Principal.EmpCodigo, "PRIORIDAD")
                ' Old bindings are cleared first because binding the same property twice raises an
                ' error when the method is called again.
                TextBox6.DataBindings.Clear()
                Label21.DataBindings.Clear()
                Label21.DataBindings.Add(New Binding("Text", ds, "Table.DESMONEDA"))
                TextBox6.DataBindings.Add(New Binding("Text", ds, "Table.NUMMONEDA"))
                TextBox6.DataBindings.Add(New Binding("Tag", ds, "Table.CODMONEDA"))
                ' codmoneda is read from the Tag that was just bound, before MonedaCotizacion
                ' runs.
                codmoneda = TextBox6.Tag

                MonedaCotizacion()

            Catch ex As Exception
            End Try
        Finally
            If TextBox6.Text = "" Then
                Mensaje("No existe una moneda predeterminada, por favor ingrese una")
            End If
        End Try
    End Sub
    Private Sub Modificar()
        Dim Venta As Long
        Dim formMsg As frmMensaje

        ' The text is converted implicitly, so a non-numeric sale code raises an error here.
        Venta = TextBox1.Text

        ' ISNULL(MAX(...),'') returns an empty string when there is no row, so ToUpper never runs
        ' on DBNull.
        If sentFuncion.ExecuteScalar("SELECT ISNULL(MAX(ESTADOSET),'') FROM VENTASDE WHERE CODVENTA = " & Venta.ToString).ToString.ToUpper = "APROBADO" Then
            Mensaje("Esta venta YA ESTA APROBADA EN LA SET, NO SE PUEDE MODIFICAR")
            Exit Sub
        End If

        If sentFuncion.ExecuteScalar("SELECT ISNULL(MAX(ELECTRONICO),'') FROM TIPOCOMPROBANTE WHERE CODCOMPROBANTE = " & TextBox3.Tag) = 1 Then
            Mensaje("No puede modificar Comprobante Electronico!!")
            Exit Sub
        End If

        ' Each guard exits early. Collections, an accounting entry, or a posting in the sales book
        ' all block the edit.
        If sentFuncion.Maximo("CODVENTA", "FACTURAAFECTADA WHERE CODVENTA = " + Venta.ToString + " ") > 0 Then
            Mensaje("Esta venta no se puede modificar porque ya tiene cobros aplicados")
            Exit Sub
        End If

        If sentFuncion.Maximo("CODVENTA", "MOVIASIENTOMOVI WHERE CODVENTA = " + Val(TextBox1.Text).ToString + " ") > 0 Then
            Mensaje("Esta venta no se puede modificar porque ya fue generado el asiento correspondiente")
            Exit Sub
        End If

        If sentFuncion.Maximo("CODVENTA", "VENTAS WHERE CODVENTA = " + Val(TextBox1.Text).ToString + " And CODCONVENTAS Is NOT NULL ") > 0 Then
            Mensaje("Esta venta no se puede modificar porque ya fue generado en el Libro de Ventas")
            Exit Sub
        End If

        ' An ESTADO of 1 means the sale is cancelled; only a message is shown.
        If sentFuncion.Validar_Tabla("ESTADO", "VENTAS", "CODVENTA", TextBox1.Text, Principal.EmpCodigo) = 1 Then
            Mensaje("Esta venta ya está anulada")
        Else
            formMsg = New frmMensaje
            formMsg.lblMensaje.Text = "Desea modificar el Comprobante"
            formMsg.ShowDialog()

            If formMsg.DialogResult = Windows.Forms.DialogResult.Yes Then
                DeshabilitarBotones()
                TextBox3.Enabled = False
                cmdGrabar.Text = "&GrabarMod."
                ' The installment grid, the collection rows and the counters are reset before
                ' TextBox2_Validated runs again to reload the customer data.
                DgCuotas.TableStyles.Clear()
                DgCuotas.DataSource = Nothing
                detCobranza.Rows.Clear()
                NumericUpDown1.Value = 0
                cuentacuota = 0
                TextBox2_Validated(Me, Nothing)
            End If
            formMsg.Dispose()
        End If
    End Sub

    Public Sub EnviarCorreoAnulacion(codVenta As Long, cdc As String, codComprobanteSet As Integer)
        Dim dtCorreos As DataTable
        Dim fecha As String
        Dim ruc As String
        Dim razonSocial As String
        Dim descripcionComprobante As String
        Dim nroDocComprobanteElectronico As String

        ' The receiver is the RUC when one exists, otherwise the document number. If the view has
        ' no row, no mail is sent.
        dtCorreos = sentFuncion.TraerDataTable("SELECT FECHAHORAEMISION, ISNULL(RucReceptor, numeroDocumentoReceptor) as Receptor, razonSocialReceptor  
FROM VISTA_CABECERA_VENTA_DE WHERE CODVENTA = " & codVenta)

        If dtCorreos.Rows.Count > 0 Then
            ruc = dtCorreos.Rows(0)("Receptor")
            fecha = dtCorreos.Rows(0)("FECHAHORAEMISION")
            razonSocial = dtCorreos.Rows(0)("razonSocialReceptor")

            descripcionComprobante = sentFuncion.Descripcion_Tabla("DESCOMPROBANTE", "COMPROBANTESET", "CODCOMPROBANTESET", codComprobanteSet, Principal.EmpCodigo)
            nroDocComprobanteElectronico = sentFuncion.Descripcion_Tabla("NROTIMBRADO", "VENTAS", "CODVENTA", codVenta, Principal.EmpCodigo)

            ' Characters 12 to 24 of the CDC serve as the document number in the body and the
            ' subject, so cdc must be at least 24 characters long.
            Dim htmlCorreo = sentFuncion.GetHTMLBodyCancelacionDE(razonSocial, cdc, cdc.Substring(11, 13), fecha, ruc, descripcionComprobante, nroDocComprobanteElectronico, Principal.EmpDescripcion)

            ' The recipients come from the customer code in TextBox2.Tag, not from codVenta.
            Dim CorreoElectronico = Principal.GetCorreos(TextBox2.Tag)

            Dim correo As New Emailer.Correo()
            correo.Destinatario = CorreoElectronico
            correo.CC = New String() {ConfiguracionCorreo.CC}
            correo.BCC = New String() {ConfiguracionCorreo.BCC}

            correo.Asunto = "Notificación de Cancelación de Comprobante Electrónico Nº " & cdc.Substring(11, 13)
            correo.Adjuntos = {}
            correo.Body = htmlCorreo
            correo.Enviar(ConfiguracionCorreo, True)
        End If
    End Sub
End Class
End Namespace

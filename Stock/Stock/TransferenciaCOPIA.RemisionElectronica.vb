' Generates, sends, prints and deletes the electronic shipping note (remisión) tied to a stock
' transfer, and handles a few keyboard and hover events on the form. The remission button asks for
' confirmation and picks an electronic remission voucher type. It has the transfer object create
' the remission, reads back its code and number, and passes them to the send routine. Sending goes
' asynchronously or synchronously depending on configuration, and a received-document event
' reloads the transfer on the UI thread. Deletion needs a menu permission and is refused once an
' approved electronic record exists.
Option Compare Text

Imports MetroFramework
Imports FacturacionElectronica
Imports SentInformes

Namespace stock
Partial Public Class TransferenciaCOPIA
    Inherits System.Windows.Forms.Form

    Private Sub EnviarComprobanteElectronico(ByVal CodRemision As Long, ByVal codComprobante As Integer, ByVal numremision As String, ByVal codTransferencia As Long)

        ' Nothing is sent unless this PC is flagged as electronic and the TIPOCOMPROBANTE row for
        ' this voucher code has ELECTRONICO equal to "1".
        If PCElectronico Then
            If sentFuncion.Descripcion_Tabla("ELECTRONICO", "TIPOCOMPROBANTE", "CODCOMPROBANTE", codComprobante, EmpCodigo, True) = "1" Then

                Dim objNDE As IDocumentoElectronico = New NotaRemisionDE(EmpCodigo, False)
                ' The event may be raised away from the UI thread, so Invoke marshals the reload:
                ' the transfer code goes back into TextBox1, the bindings are rebuilt, and Button2
                ' is clicked to refresh the form.
                AddHandler objNDE.ProcesarDE.DocumentoElectronicoRecibido, Sub(cdc As String)
                                                                               Me.Invoke(Sub()
                                                                                             ' Código de manejo de UI
                                                                                             TextBox1.Text = codTransferencia
                                                                                             AsignarDataBindsBuscar(codTransferencia)
                                                                                             Button2.PerformClick()
                                                                                         End Sub)
                                                                           End Sub

                ' The button is hidden before processing starts, in both the asynchronous and
                ' synchronous paths.
                btnRemision.Visible = False
                If Configuracion.config.Asincrono = 1 Then

                    ' The asynchronous path takes a table of remission codes, so the single code
                    ' is wrapped in a one-column, one-row table.
                    Dim DE As DataTable = FnFE.FuncionFE.makeDataTable({"CODREMISION"})
                    DE.Rows.Add(CodRemision)
                    ' The establishment number is the first three characters of the trimmed
                    ' remission number, e.g. "001-002-0000123" gives "001"; a number shorter than
                    ' three characters makes Substring throw.
                    Dim NumEstablecimiento As String = numremision.Trim.Substring(0, 3)

                    objNDE.ProcesarDocumentoElectronicoAsincrono(DE, NumEstablecimiento, codComprobante, Nothing, False)

                Else
                    objNDE.ProcesarDocumentoElectronicoSincrono(CodRemision, False)
                End If

            End If

        End If
    End Sub

    ''' <summary>
    ''' Finds the remission of the transfer, fills the report from the remission dataset, and sends
    ''' it to the named printer; the loop issues two separate one-copy print jobs, so two copies
    ''' come out.
    ''' </summary>
    Public Sub ImprimirRemisionElectronica(ByVal codTransferencia As Long, ByVal nomImpresora As String, ByVal codComprobante As Long)
        Dim rptNotaRemision As New impNotaRemisionUltimo
        Dim sistemInformacion As New Funcion.Sistema
        Dim ds As DataSet
        Dim informes As New Informes
        Dim AppPath As String
        AppPath = sistemInformacion.AppPath(False)
        Dim CodRemision As String = sentFuncion.ExecuteScalar("SELECT CODREMISION FROM REMISION WHERE CODTRANSFERENCIA = " & codTransferencia)

        ds = informes.ImpRemisionEntreSucursales(AppPath, codComprobante, "", CodRemision, EmpCodigo)

        rptNotaRemision.SetDataSource(ds)

        rptNotaRemision.PrintOptions.PrinterName = nomImpresora
        For i As Integer = 1 To 2
            rptNotaRemision.PrintToPrinter(1, False, 0, 0)
        Next
    End Sub

    Private Sub btnRemision_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnRemision.Click
        If MsgBox("¿Esta seguro de que desea generar una Remisión Electrónica a partir de esta Transferencia?", MsgBoxStyle.Question + MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
            ' Takes the highest code among voucher types flagged both as remission and electronic;
            ' zero means none is configured, and generation stops.
            Dim codComprobante As Integer = sentFuncion.ExecuteScalar("(SELECT MAX(isnull(CODCOMPROBANTE,0))" & " " & "FROM TIPOCOMPROBANTE" & " " & "WHERE REMISION = 1 AND ELECTRONICO = 1)")
            If codComprobante = 0 Then
                MsgBox("No tiene cargado un comprobante electrónico para la remisión. Verifique!", MsgBoxStyle.OkOnly)
                Exit Sub
            End If

            senttransferencia.GenerarRemisionElectronica(TextBox1.Text, IpMaquina2, PuntoExpedicion, SucursalTimbrado, codComprobante, EmpCodigo, TextBox2.Tag, UsuCodigo)

            ' Read back after generation: ISNULL(MAX(...),0) yields 0 when no remission row exists
            ' for this transfer, which is what the failure check below tests.
            Dim CodRemision As Long = sentFuncion.ExecuteScalar("SELECT ISNULL(MAX(CODREMISION),0) FROM REMISION WHERE CODTRANSFERENCIA =" & Val(TextBox1.Text))
            Dim NumRemision As String = sentFuncion.ExecuteScalar("SELECT NUMREMISION FROM REMISION WHERE CODTRANSFERENCIA =" & Val(TextBox1.Text))

            If CodRemision = 0 Then
                Mensaje("No se ha podido generar la remisión")
                Exit Sub
            Else
                ' TextBox1.Text is converted implicitly to Long for the transfer code.
                EnviarComprobanteElectronico(CodRemision, codComprobante, NumRemision, TextBox1.Text)
            End If

        End If
    End Sub

    Private Sub TextBox12_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox12.KeyPress
        ' Tecla Presionada
        Dim codigoCaracter As Short
        codigoCaracter = Asc(e.KeyChar)

        ' For digits (codes 48 to 57), a slash is appended when the text already holds two or five
        ' characters, so typing builds dd/mm/yyyy, e.g. "12" followed by "3" becomes "12/3".
        If codigoCaracter >= 48 And codigoCaracter <= 57 Then
            If (TextBox12.Text.Length = 2 Or TextBox12.Text.Length = 5) Then
                TextBox12.AppendText("/")
            End If
        End If

        ' Enter (code 13) moves focus to TextBox7.
        If codigoCaracter = 13 Then
            TextBox7.Focus()
        End If
        ' A null character is marked handled, so it never reaches the box.
        If codigoCaracter = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TextBox12_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox12.KeyDown
        ' The Up arrow moves focus back to TextBox5 and the Down arrow moves it forward to
        ' TextBox7.
        Select Case e.KeyCode
            Case Windows.Forms.Keys.Up
                TextBox5.Focus()
            Case Windows.Forms.Keys.Down
                TextBox7.Focus()

        End Select
    End Sub

    Private Sub lblDatoComprobanteDE_Click(ByVal sender As Object, ByVal e As EventArgs) Handles lblDatoComprobanteDE.Click
        ' Opens the electronic document data dialog for the remission of the current transfer; Val
        ' turns an empty result into 0.
        Dim DCDE As FacturacionElectronica.DatosComprobanteDE = New FacturacionElectronica.DatosComprobanteDE(Val(sentFuncion.ExecuteScalar("SELECT CODREMISION FROM REMISION WHERE CODTRANSFERENCIA = " & Val(TextBox1.Text))), NotaRemisionDE.getDatosTabla(False), UsuCodigo, EmpCodigo, NumSistemas)
        DCDE.ShowDialog()
        DCDE.Dispose()
    End Sub

    Private Sub btnEliminarRemision_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnEliminarRemision.Click
        EliminarRemision()
    End Sub

    Public Sub EliminarRemision()
        ModuloCodigo = "Eliminar Remision de Transferencia"
        ' A result of 0 from the menu permission check means the user may not delete remissions.
        If sentFuncion.Entrar_OpciondeMenu(UsuCodigo, ModuloCodigo, EmpCodigo, NumSistemas) = 0 Then
            MsgBox("Acceso Denegado", MsgBoxStyle.Critical, "Control de Acceso")
            Exit Sub
        End If

        ' Deletion is blocked when any remission of this transfer has a REMISIONDE row in state
        ' 'Aprobado'.
        If sentFuncion.Maximo("V.CODREMISION", "REMISION V WHERE EXISTS (SELECT 1 FROM REMISIONDE WHERE V.CODREMISION = CODREMISION AND ESTADOSET = 'Aprobado')" & " " & " AND CODTRANSFERENCIA = " & Val(TextBox1.Text) & " ") > 0 Then
            Mensaje("Este transferencia no se puede eliminar porque esta asociada a una Remision Electrónica Aprobada")
            Exit Sub
        End If
        Dim FrMensajes As New frmMensaje

        FrMensajes.lblMensaje.Text = "¿Esta seguro que desea eliminar la " & lblRemision.Text & " de esta transferencia?"
        FrMensajes.ShowDialog()

        If FrMensajes.DialogResult = Windows.Forms.DialogResult.Yes Then
            ' On success the form is reset: fields and detail are cleared, and the grid is rebound
            ' to a new, empty dettransferencia dataset.
            If senttransferencia.eliminarRemision(TextBox1.Text) Then
                Mensaje("Registro eliminado correctamente")
                CargarDatos = True
                limpiar()
                limpiarDetalle()

                cmdNuevo.Select()
                MakeTable()
                MakeDataStyle()
                myDataSet = New DataSet("dettransferencia")

                dgDetalle.DataSource = myDataSet.tables("dettransferencia")
            Else
                Mensaje("El registro no se ha eliminado")
            End If
        End If

        ' The confirmation dialog is disposed whichever answer was given.
        FrMensajes.Dispose()
    End Sub

    Private Sub TextBox18_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox18.KeyPress
        ' Tecla Presionada
        Dim codigoCaracter As Short
        codigoCaracter = Asc(e.KeyChar)
        ' Keys.Enter is 13, so Enter moves focus to TextBox9.
        If codigoCaracter = (Keys.Enter) Then
            TextBox9.Focus()
        End If
        If codigoCaracter = 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' MouseEnter and MouseLeave swap between the hover image and the normal image.
    ''' </summary>
    Private Sub btnRemision_MouseEnter(ByVal sender As Object, ByVal e As EventArgs) Handles btnRemision.MouseEnter
        btnRemision.BackgroundImage = My.Resources.logistics_OnHover
    End Sub

    Private Sub btnRemision_MouseLeave(ByVal sender As Object, ByVal e As EventArgs) Handles btnRemision.MouseLeave
        btnRemision.BackgroundImage = My.Resources.logistics
    End Sub

End Class
End Namespace

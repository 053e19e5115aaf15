' Saves, cancels, deletes, browses and searches sales returns on the return form, and on save can
' send the new return out as an electronic document. Grabar checks the header fields, the detail
' table and the sale's remaining balance. It then inserts through sentDevolucion, applies the
' credit and sends the document. The CargarDatos flag ties the methods together: saving,
' cancelling, deleting and searching set it, and VerificarDatos, run before every navigation step,
' reloads the list of return codes only while it is set. AsignarDataBinds then loads the current
' code's header and detail into the controls.
Imports System.Data.SqlClient
Imports BD.Datos
Imports Funcion.FuncionCadena
Imports FacturacionElectronica

Namespace Stock
Partial Public Class DevolucionFE
    Inherits System.Windows.Forms.Form

    Friend WithEvents cmdGrabar As System.Windows.Forms.Button
    Friend WithEvents TextBox7 As System.Windows.Forms.TextBox
    Friend WithEvents Label23 As System.Windows.Forms.Label
    Friend WithEvents TextBox8 As System.Windows.Forms.TextBox
    Friend WithEvents TxtMoneda17 As TxtMoneda.TxtMoneda
    Friend WithEvents Label30 As System.Windows.Forms.Label
    Friend WithEvents TextBox11 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox13 As System.Windows.Forms.TextBox
    Friend WithEvents Label29 As System.Windows.Forms.Label
    Friend WithEvents TextBox4 As System.Windows.Forms.TextBox
    Friend WithEvents Fecha1 As Fecha.Fecha
    Friend WithEvents WinPopup1 As WinPopup.WinPopup
    Friend WithEvents TxtMoneda10 As TxtMoneda.TxtMoneda
    Friend WithEvents TextBox5 As System.Windows.Forms.TextBox
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents txtTimbrado As System.Windows.Forms.TextBox
    Friend WithEvents TextBox17 As System.Windows.Forms.TextBox

    ''' <summary>
    ''' Detail lines of the return; Grabar refuses to save while it has no rows, and the same table
    ''' is passed whole to both the insert and the delete calls.
    ''' </summary>
    Dim detDevolucion As DataTable
    ''' <summary>
    ''' Reset to 0 by Cancelar when a modification is abandoned, together with EstadoDetalle.
    ''' </summary>
    Dim Linea As Integer
    Dim EstadoDetalle As Integer

    ''' <summary>
    ''' Runs the checks in on-screen order and stops at the first failure, showing a message and
    ''' focusing the offending control, so the database is touched only after every field passes.
    ''' </summary>
    Private Sub Grabar()
        If TextBox3.Text = "" Then
            Principal.Mensaje("Ingrese un Comprobante", WinPopup1)
            TextBox3.Focus()
            Exit Sub
        End If

        If TextBox7.Text.Trim = "" Then
            Principal.Mensaje("Debe indicar la factura de Venta", WinPopup1)
            TextBox7.Focus()
            Exit Sub
        End If

        If TextBox4.Text = "" Then
            Principal.Mensaje("Ingrese un Número", WinPopup1)
            TextBox4.Focus()
            Exit Sub
        End If
        ' The number must have at least 8 characters because the insert call later takes its first
        ' three characters and the next three (Substring(0, 3) and Substring(3, 3)); a shorter
        ' number would make those calls throw.
        If TextBox4.Text.Trim.Length < 8 Then
            Principal.Mensaje("El Número del Comprobante está incompleto", WinPopup1)
            TextBox4.Focus()
            Exit Sub
        End If

        If Not IsDate(Fecha1.FechaCadena) Then
            Principal.Mensaje("Ingrese una fecha", WinPopup1)
            Fecha1.Focus()
            Exit Sub
        End If

        If TextBox2.Text = "" Then
            Principal.Mensaje("Ingrese un Cliente")
            TextBox2.Focus()
            Exit Sub
        End If

        If TextBox6.Text = "" Then
            Principal.Mensaje("Ingrese una Moneda", WinPopup1)
            TextBox6.Focus()
            Exit Sub
        End If
        ' Val turns non-numeric text into 0, so an exchange rate such as "abc" is rejected here as
        ' zero rather than as empty.
        If TxtMoneda1.Text = "" Then
            Principal.Mensaje("Ingrese una Cotizacion", WinPopup1)
            TxtMoneda1.Focus()
            Exit Sub
        ElseIf Val(TxtMoneda1.Text) = 0 Then
            Principal.Mensaje("La cotizacion no puede ser 0", WinPopup1)
            TxtMoneda1.Focus()
            Exit Sub
        End If
        If TxtMoneda2.Text = "" Then
            Principal.Mensaje("Ingrese una Cotizacion", WinPopup1)
            TxtMoneda2.Focus()
            Exit Sub
        ElseIf Val(TxtMoneda2.Text) = 0 Then
            Principal.Mensaje("La cotizacion no puede ser 0", WinPopup1)
            TxtMoneda2.Focus()
            Exit Sub
        End If

        If TextBox13.Text.Length = 0 Then
            Principal.Mensaje("Ingrese un Vendedor", WinPopup1)
            TextBox13.Focus()
            Exit Sub
        End If

        'DETALLE
        If detDevolucion.Rows.Count = 0 Then
            Principal.Mensaje("El comprobante número " & TextBox4.Text & " no contiene lineas de Detalle ", WinPopup1)
            TextBox9.Focus()
            Exit Sub
        End If

        ' Reads, for the sale linked in TextBox7.Tag, its net total, its payment mode, the total
        ' of returns already made against it (only those with ESTADO null or 0), and the open
        ' balance of its receivable instalments.
        Dim dtDatos As DataRow = Principal.funcion.TraerDataTable("select TOTALGRAVADA+TOTALEXENTA+TOTALIVA-TOTALDESCUENTO as totalventa, modalidadPago,
isnull((select sum(TOTALGRAVADA+TOTALEXENTA+TOTALIVA-TOTALDESCUENTO ) from DEVOLUCION d where d.codventa = v.codventa and isnull(d.ESTADO,0) = 0),0) totaldevuelto,
isnull((select sum(SALDOCUOTA) from FACTURACOBRAR d where d.codventa = v.codventa),0) saldo
from ventas v where v.codventa =" & Val(TextBox7.Tag)).Rows(0)


        ' Payment mode 1 is checked against the unpaid instalment balance. Any other mode is
        ' checked against the sale total minus earlier returns. For example, a sale of 1000 with
        ' 300 already returned leaves 700, so a return of 800 is refused.
        If dtDatos("modalidadpago") = 1 Then
            If dtDatos("saldo") < CDec(TxtMoneda12.Text) Then
                Principal.Mensaje("El Total de la Devolucion sobrepasa el total de la deuda ... Verifique", WinPopup1)
                Exit Sub
            End If
        Else
            If dtDatos("totalventa") - dtDatos("totaldevuelto") < CDec(TxtMoneda12.Text) Then
                Principal.Mensaje("El Total de la Devolucion sobrepasa el total de la deuda ... Verifique", WinPopup1)
                Exit Sub
            End If

        End If
        Principal.ParametrosContables()
        If cmdGrabar.Text = "&Grabar" Then
            ' The insert returns the new return's code as text; it is written to TextBox1 and
            ' becomes the key for the credit, the electronic send and the later rebinding.
            TextBox1.Text = sentDevolucion.insertarFE(TextBox6.Tag, Principal.UsuCodigo, Principal.EmpCodigo, TextBox11.Tag, _
                                     TextBox2.Tag, TextBox3.Tag, TextBox4.Text.Trim, Fecha1.FechaCadena, TxtMoneda1.TxtMonedaBase, TxtMoneda2.TxtMonedaBase, _
                                     TxtMoneda7.TxtMonedaBase, TxtMoneda8.Tag, TxtMoneda11.Tag, TxtMoneda12.TxtMonedaBase, _
                                     TxtMoneda10.TxtMonedaBase, TextBox7.Tag, TxtMoneda17.TxtMonedaBase, detDevolucion, Principal.IpMaquina, TextBox13.Tag, _
                                     TextBox4.Text, Me.txtTimbrado.Text.Trim, TextBox17.Text.Trim, Principal.IVA_COMPRAS, Principal.IRE_COMPRAS, Principal.IRP_RSP_COMPRAS, Principal.NOIMPUTA_COMPRAS, InicioValidezTimbrado, Serie, TextBox4.Text.Trim.Substring(0, 3), TextBox4.Text.Trim.Substring(3, 3), Me.txtSucursalCob.Tag)

            ' A returned code of "0" means the insert did not save, so the credit and the
            ' electronic send are skipped.
            If TextBox1.Text = "0" Then
                Principal.Mensaje("El registro no se ha grabado, vuelva a intentarlo", WinPopup1)
                Exit Sub
            End If
            ' The return's credit note: on account, or applied to the sale's balance.
            Aplicacion()
            'Envio Automático
            EnviarComprobanteElectronico(TextBox1.Text)
            Principal.Mensaje("Registro grabado correctamente", WinPopup1)

        End If
        HabilitarBotones()
        cmdNuevo.Focus()
        ' Setting CargarDatos makes the next VerificarDatos reload the code list so that it
        ' includes the new record.
        CargarDatos = True
        TextBox6.ReadOnly = False
        TxtMoneda1.ReadOnly = False
        ' In modification mode only the button caption is restored. Otherwise the form is rebound
        ' to the record just saved before Nuevo runs.
        If cmdGrabar.Text = "&Grabar Mod." Then
            cmdGrabar.Text = "&Grabar"
        Else
            AsignarDataBindsBuscar(TextBox1.Text)
        End If
        Nuevo()

    End Sub

    ''' <summary>
    ''' Sends only when the ELECTRONICO column of the selected voucher type, looked up by
    ''' TextBox3.Tag and company, reads "1"; for any other voucher type nothing is processed.
    ''' </summary>
    Private Function EnviarComprobanteElectronico(ByVal codigo As Long) As Boolean

        If Principal.funcion.Descripcion_Tabla("ELECTRONICO", "TIPOCOMPROBANTE", "CODCOMPROBANTE", TextBox3.Tag, Principal.EmpCodigo) = "1" Then
            Dim DE As IDocumentoElectronico = New DevolucionDE(Principal.EmpCodigo)
            ' The two Validated handlers are re-run with no sender so that the voucher-type and
            ' branch data are refreshed before processing.
            TextBox3_Validated(Nothing, Nothing)
            txtSucursalCob_Validated(Nothing, Nothing)
            Dim Impresora = Principal.nomImpresora
            ' DE_DocumentoElectronicoRecibido is subscribed here, so its handling of the reply is
            ' attached on each send.
            AddHandler DE.ProcesarDE.DocumentoElectronicoRecibido, AddressOf DE_DocumentoElectronicoRecibido
            ' With the asynchronous setting equal to 1, the return is queued as a one-row table
            ' keyed by CODDEVOLUCION. The establishment is taken from the first three characters
            ' of the number, which Grabar's length check guarantees. Any other setting processes
            ' the single code synchronously.
            If CInt(Configuracion.config.Asincrono) = 1 Then
                Dim dt As DataTable = FnFE.FuncionFE.makeDataTable("CODDEVOLUCION")
                dt.Rows.Add(codigo)
                Dim Establecimiento As String = TextBox4.Text.Substring(0, 3)

                DE.ProcesarDocumentoElectronicoAsincrono(dt, Establecimiento, TextBox3.Tag, FacturacionElectronica.Ws.TipoProcesado.DocumentoElectronico, True)
            Else
                DE.ProcesarDocumentoElectronicoSincrono(codigo, True)
            End If
        End If

    End Function

    ''' <summary>
    ''' Nothing changes unless the user confirms with Yes.
    ''' </summary>
    Private Sub Cancelar()
        If MsgBox("¿Desea cancelar la operación?", MsgBoxStyle.YesNo + MsgBoxStyle.Question, "Devolución") = MsgBoxResult.Yes Then
            Principal.Mensaje("Operación Cancelada", WinPopup1)
            HabilitarBotones()
            cmdNuevo.Focus()
            CargarDatos = True
            ' Abandoning a modification only resets the caption, the detail-edit state and the
            ' grid selection. Abandoning a new entry clears the header and detail and reloads the
            ' list, because CargarDatos was just set.
            If cmdGrabar.Text = "&Grabar Mod." Then
                cmdGrabar.Text = "&Grabar"
                Linea = 0
                EstadoDetalle = 0
                ' The exception is swallowed so that a grid with no valid current row does not
                ' stop the cancel.
                Try
                    dgDetalle.UnSelect(dgDetalle.CurrentRowIndex)
                Catch ex As Exception

                End Try
            Else
                Limpiar()
                LimpiarDetalle()
                VerificarDatos()
            End If
        End If
    End Sub

    Private Sub Eliminar()
        ' With no record loaded there is nothing to delete.
        If TextBox1.Text.Trim.Length = 0 Then
            Exit Sub
        End If
        ' A return is blocked from deletion while any row in COBRANZAS carries the same voucher
        ' type and number; single quotes in the number are doubled so the value stays one SQL
        ' string literal.
        If Principal.funcion.Maximo("CODCOBRANZA", "COBRANZAS WHERE CODCOMPROBANTE = " & Val(TextBox3.Tag) & " AND NUMCOMPROBANTE = '" & TextBox4.Text.Replace("'", "''") & "' ") > 0 Then
            Principal.Mensaje("Esta Devolución no se puede eliminar " & vbNewLine & _
            "porque tiene Nota de Crédito en cuenta corriente.", WinPopup1)
            Exit Sub
        End If
        If MsgBox("¿Está seguro de eliminar este registro?", MsgBoxStyle.YesNo + MsgBoxStyle.Question, "Presupuesto") = MsgBoxResult.Yes Then
            ' The delete receives the detail table and the header amounts as well as the code; it
            ' reports success as a Boolean, and only on success is the form cleared and the list
            ' reloaded.
            If sentDevolucion.eliminar(Val(TextBox1.Text), TextBox11.Tag, detDevolucion, Principal.UsuCodigo, Principal.EmpCodigo, TextBox6.Tag, TextBox3.Tag, TxtMoneda1.TxtMonedaBase, TxtMoneda2.TxtMonedaBase, Fecha1.FechaCadena, TxtMoneda12.TxtMonedaBase, TextBox4.Text, TextBox5.Text, TextBox7.Tag, TextBox7.Text) Then
                Principal.Mensaje("Registro eliminado correctamente", WinPopup1)
                Limpiar()
                CargarDatos = True
                VerificarDatos()
                LimpiarDetalle()
            Else
                Principal.Mensaje("El registro no se ha eliminado", WinPopup1)
            End If
        End If
        cmdNuevo.Focus()
    End Sub

    ''' <summary>
    ''' Each navigation method first lets VerificarDatos reload the list if it is flagged, moves the
    ''' binding position on dtCodigo and then reloads the controls for the new position.
    ''' </summary>
    Public Sub Primero()
        VerificarDatos()
        BindingContext(dtCodigo).Position = 0
        AsignarDataBinds()
    End Sub

    Public Sub Siguiente()
        VerificarDatos()
        ' The position is not checked here; the CurrencyManager keeps it within the rows, so
        ' stepping past the last row stays on it.
        BindingContext(dtCodigo).Position += 1
        AsignarDataBinds()
    End Sub

    Public Sub Anterior()
        VerificarDatos()
        BindingContext(dtCodigo).Position -= 1
        AsignarDataBinds()
    End Sub

    Public Sub Ultimo()
        VerificarDatos()
        BindingContext(dtCodigo).Position = BindingContext(dtCodigo).Count - 1
        AsignarDataBinds()
    End Sub

    Public Sub Buscar()
        ' Opens the search over returns joined to their voucher type and customer, limited to the
        ' current company, and showing the date in dd/mm/yyyy form.
        Buscar_Tabla("DEVOLUCION D INNER JOIN TIPOCOMPROBANTE T ON D.CODCOMPROBANTE = T.CODCOMPROBANTE INNER JOIN CLIENTES CL ON D.CODCLIENTE = CL.CODCLIENTE", _
                     "RTRIM(T.NUMTIPOCOMPRO) + ' ' + RTRIM(D.NUMDEVOLUCION) + ' - ' + LTRIM(RTRIM(CL.APELLIDO) + ' ' + RTRIM(CL.NOMBRE))", _
                     "D.CODDEVOLUCION", "RTRIM(D.NUMDEVOLUCION)", "Buscar Devolución", _
                     "D.CODEMPRESA =", "", "", "CONVERT(VARCHAR(10), D.FECHADEVOLUCION, 103)", "Fecha", _
                     "", "", "", "", "", "", "")
        ' A key of 0 means no record was picked, and the form is left as it was.
        If Not Campo_clave_tablas = 0 Then
            TextBox1.Text = Campo_clave_tablas
            AsignarDataBindsBuscar(Val(TextBox1.Text))
            CargarDatos = True
        End If
    End Sub

    ''' <summary>
    ''' Reloads the list of return codes for the company only when CargarDatos is set, then clears
    ''' the flag, so repeated navigation does not query the database again.
    ''' </summary>
    Public Sub VerificarDatos()
        If CargarDatos = True Then
            dtCodigo.Rows.Clear()
            dtCodigo = sentDevolucion.DsRecorrerCodigoDE(Principal.EmpCodigo)
            AsignarDataBinds()
            CargarDatos = False
        End If
    End Sub

    ''' <summary>
    ''' Loads the record at the current position of dtCodigo. TextBox1 is bound first to get the
    ''' code, then its header row is fetched and bound into each control, and finally the detail
    ''' grid is loaded.
    ''' </summary>
    Private Sub AsignarDataBinds()
        LimpiarDatabinds()
        LimpiarDatabindsMoneda()

        TextBox1.DataBindings.Add(New Binding("Text", dtCodigo, "CODDEVOLUCION"))

        ' An empty code means the list has no current row, so the header and detail are left
        ' untouched.
        If TextBox1.Text.Trim.Length = 0 Then
            Exit Sub
        End If

        dtDescripcion.Rows.Clear()
        dtDescripcion = sentDevolucion.DsRecorrerDescripcion(Val(TextBox1.Text.Trim))
        TextBox2.DataBindings.Add(New Binding("Text", dtDescripcion, "NUMCLIENTE"))
        TextBox2.DataBindings.Add(New Binding("Tag", dtDescripcion, "CODCLIENTE"))
        Label19.DataBindings.Add(New Binding("Text", dtDescripcion, "NOMBRECLIENTE"))
        TextBox11.DataBindings.Add(New Binding("Text", dtDescripcion, "NUMSUCURSAL"))
        TextBox11.DataBindings.Add(New Binding("Tag", dtDescripcion, "CODSUCURSAL"))
        Label30.DataBindings.Add(New Binding("Text", dtDescripcion, "DESSUCURSAL"))
        TextBox3.DataBindings.Add(New Binding("Text", dtDescripcion, "NUMTIPOCOMPRO"))
        TextBox3.DataBindings.Add(New Binding("Tag", dtDescripcion, "CODCOMPROBANTE"))
        Label20.DataBindings.Add(New Binding("Text", dtDescripcion, "DESCOMPROBANTE"))
        TextBox4.DataBindings.Add(New Binding("Text", dtDescripcion, "NUMDEVOLUCION"))
        Fecha1.DataBindings.Add(New Binding("Text", dtDescripcion, "FECHADEVOLUCION"))
        TextBox6.DataBindings.Add(New Binding("Text", dtDescripcion, "NUMMONEDA"))
        TextBox6.DataBindings.Add(New Binding("Tag", dtDescripcion, "CODMONEDA"))
        ' DecimalMoneda runs after the currency is bound and before any amount is bound, so the
        ' amounts below are shown after the currency has been set.
        DecimalMoneda()
        txtSucursalCob.DataBindings.Add(New Binding("Tag", dtDescripcion, "CODSUCURSALCOB"))
        txtSucursalCob.DataBindings.Add(New Binding("Text", dtDescripcion, "NUMSUCURSALCOB"))
        lblSucursalCob.DataBindings.Add(New Binding("Text", dtDescripcion, "DESSUCURSALCOB"))

        TxtMoneda1.DataBindings.Add(New Binding("Text", dtDescripcion, "COTIZACION1"))
        TxtMoneda2.DataBindings.Add(New Binding("Text", dtDescripcion, "COTIZACION2"))
        TxtMoneda7.DataBindings.Add(New Binding("Text", dtDescripcion, "TOTALEXENTA"))
        TxtMoneda8.DataBindings.Add(New Binding("Text", dtDescripcion, "TOTALGRAVADA"))
        TxtMoneda10.DataBindings.Add(New Binding("Text", dtDescripcion, "TOTALDESCUENTO"))
        TxtMoneda11.DataBindings.Add(New Binding("Text", dtDescripcion, "TOTALIVA"))
        TxtMoneda12.DataBindings.Add(New Binding("Text", dtDescripcion, "TOTALDEVOLUCION"))
        TextBox8.DataBindings.Add(New Binding("Text", dtDescripcion, "NUMCOMPROBANTEVENTA"))
        TextBox8.DataBindings.Add(New Binding("Tag", dtDescripcion, "CODCOMPROBANTEVENTA"))
        Label23.DataBindings.Add(New Binding("Text", dtDescripcion, "DESCOMPROBANTEVENTA"))
        TextBox7.DataBindings.Add(New Binding("Text", dtDescripcion, "NUMVENTA"))
        TextBox7.DataBindings.Add(New Binding("Tag", dtDescripcion, "CODVENTA"))
        TextBox13.DataBindings.Add(New Binding("Text", dtDescripcion, "NUMVENDEDOR"))
        TextBox13.DataBindings.Add(New Binding("Tag", dtDescripcion, "CODVENDEDOR"))
        Label29.DataBindings.Add(New Binding("Text", dtDescripcion, "DESVENDEDOR"))
        TextBox5.DataBindings.Add(New Binding("Text", dtDescripcion, "ESTADO"))
        ' ESTADO empty or "0" marks an active return, the same rule the balance query in Grabar
        ' uses to count earlier returns; any other value marks it annulled and shows a red bold
        ' banner.
        If TextBox5.Text = "" Or TextBox5.Text = "0" Then
            Label7.Text = ""
        Else
            Label7.Text = "DEVOLUCION DE VENTA ANULADA"
            Label7.ForeColor = Color.Red
            Label7.Font = New Font("Microsoft Sans Serif", 10.0!, FontStyle.Bold, GraphicsUnit.Point, CType(0, Byte))
        End If
        txtTimbrado.DataBindings.Add(New Binding("Text", dtDescripcion, "TIMBRADO"))
        TextBox17.DataBindings.Add(New Binding("Text", dtDescripcion, "OBSERVACION"))

        ' Both clearing calls run again here, after the values have been read, so they run at the
        ' start and at the end of every load.
        LimpiarDatabinds()
        LimpiarDatabindsMoneda()
        ' Each amount box is passed its own current text through TextoSQL once the bindings are
        ' cleared.
        TxtMoneda1.TextoSQL(TxtMoneda1.Text)
        TxtMoneda2.TextoSQL(TxtMoneda2.Text)
        TxtMoneda7.TextoSQL(TxtMoneda7.Text)
        TxtMoneda8.TextoSQL(TxtMoneda8.Text)
        TxtMoneda9.TextoSQL(TxtMoneda9.Text)
        TxtMoneda10.TextoSQL(TxtMoneda10.Text)
        TxtMoneda11.TextoSQL(TxtMoneda11.Text)
        TxtMoneda12.TextoSQL(TxtMoneda12.Text)
        TxtMoneda17.TextoSQL(TxtMoneda17.Text)
        ' The detail grid is loaded last, for the code now held in TextBox1.
        CargarDetalle(0)

    End Sub

End Class
End Namespace

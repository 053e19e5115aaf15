' Navigation, loading, deletion and printing for a purchase voucher form, working on the current
' company's purchase records. A list of purchase codes (dtCodigo) is loaded only when CargarDatos
' is True. The four navigation methods move its BindingContext position and then call
' AsignarDataBinds. AsignarDataBinds fetches the header row for the current code, copies its
' fields into the controls and then loads the dependent grids. Eliminar runs a chain of database
' checks before handing the record to sentCompras.Eliminar. Cancelar and a successful deletion
' both set CargarDatos, so the code list is rebuilt on the next VerificarDatos call.
Imports System.Data.SqlClient.SqlConnection
Imports System.Data.SqlClient
Imports SentComprasFennobex
Imports SentCompras

Namespace Stock
Partial Public Class CompraCOPIAFennobex
    Inherits System.Windows.Forms.Form

#Region "DEFINICOINES"
#End Region

#Region "FUNCIONES"
    ''' <summary>
    ''' Adds up the Importe column of every row in detPaganza and shows the total in TxtMoneda14;
    ''' with no rows the loop is skipped and the total is 0.
    ''' </summary>
    Private Sub MakeTotalesCobranza2()
        Dim Cnt As Integer
        Dim SubTot As Decimal
        ' The loop counts from 1, so each row is read at index Cnt - 1; for three rows it reads
        ' indexes 0, 1 and 2.
        For Cnt = 1 To detPaganza.Rows.Count
            SubTot += detPaganza.Rows(Cnt - 1)("Importe")
        Next
        Me.TxtMoneda14.Text = SubTot
        ' The plain decimal text is written first and then handed to TextoText, so the control
        ' works from the freshly computed sum.
        Me.TxtMoneda14.TextoText(Me.TxtMoneda14.Text)
    End Sub

    ''' <summary>
    ''' Asks through a modal frmMensaje whether to print the payment order; only a Yes answer
    ''' prints, and any other result shows a popup instead.
    ''' </summary>
    Private Sub ImprimirOrden()
        Dim II As New frmMensaje

        II.lblMensaje.Text = "Desea Imprimir el Comprobante de Orden de Pago?"
        II.BringToFront()
        II.ShowDialog()

        If II.DialogResult = Windows.Forms.DialogResult.Yes Then
            Call ImprimirOrdenPago()
        Else
            Principal.Mensaje("Comprobante no Impreso...", WinPopup1)
        End If
        ' ShowDialog does not dispose the form when it closes, so it is disposed here after either
        ' branch.
        II.Dispose()

    End Sub

    ''' <summary>
    ''' Builds a filter fragment for the current purchase and shows the payment order report in a
    ''' maximized modal viewer.
    ''' </summary>
    Private Sub ImprimirOrdenPago()
        Dim COD As String

        ' Val keeps the fragment numeric: a TextBox1 value of " 125 " gives " AND O.CODCOMPRA =
        ' 125 ", and an empty box gives code 0.
        COD = " AND O.CODCOMPRA = " & Val(TextBox1.Text.Trim) & " "

        Principal.Ver = New VerInformes
        Principal.reporte = New Reportes.infOrdenPago
        Principal.reporte.SetDataSource(Principal.informe.InfOrdenPago(COD))
        Principal.Ver.MyCrystalReportViewer1.DisplayGroupTree = False
        Principal.Ver.MyCrystalReportViewer1.ReportSource = Principal.reporte
        Principal.Ver.WindowState = System.Windows.Forms.FormWindowState.Maximized
        Principal.Ver.ShowDialog()

    End Sub

    Private Sub VerConsulta()

    End Sub

    ''' <summary>
    ''' Discards the purchase being edited, returns the form to browsing state and forces the code
    ''' list to reload before focusing Nuevo.
    ''' </summary>
    Private Sub Cancelar()
        Me.detCompra.Clear()
        Call limpiar()
        Me.GroupBox2.Enabled = True
        Call HabilitarBotones()
        ' Setting the flag before VerificarDatos makes it rebuild dtCodigo instead of keeping the
        ' old list.
        CargarDatos = True
        Call VerificarDatos()
        Call HabilitarShow()
        Me.cmdNuevo.Focus()
    End Sub

    ''' <summary>
    ''' Deletes the purchase in TextBox1 only after a chain of checks. Each blocking check shows a
    ''' popup and leaves without touching the data. The final confirmation comes last, so the user
    ''' is asked only when nothing blocks the delete.
    ''' </summary>
    Private Sub Eliminar()
        Dim Cod, NroOP As Long
        Dim CodDeb, NumDeb, CodChequeRelac As String
        Dim numRet, CodOPAfectada As String
        Dim CodRet As Long

        If TextBox1.Text.Trim.Length = 0 Then Exit Sub
        Cod = Val(Me.TextBox1.Text)
        ' The code treats a Maximo result above zero as meaning a matching row exists; here that
        ' means payments are already applied to this purchase.
        If funcion.Maximo("CODCOMPRA", "FACTURAPAGOAFECTADA WHERE CODCOMPRA = " & Cod & " ") > 0 Then
            Principal.Mensaje("Esta compra no se puede eliminar porque ya tiene pagos aplicados", Me.WinPopup1)
            Exit Sub
        End If
        If funcion.Maximo("CODCOMPRA", "COMPRASRRHH WHERE CODCOMPRA = " & Cod & " ") > 0 Then
            Principal.Mensaje("Esta compra no se puede eliminar porque esta generada en Recursos Humanos", Me.WinPopup1)
            Exit Sub
        End If

        ' Payment order number of this purchase, used below to find cheques issued against it.
        NroOP = Principal.funcion.Validar_Tabla("NROORDEN", "COMPRAS", "CODCOMPRA", CStr(Cod), CStr(Principal.EmpCodigo))

        'ESTO ES PARA QUE ELIMINE UNA ORDEN DE PAGO CON CHEQUE EMITIDO
        If funcion.Maximo("CODAFECTADA", "ORDENPAGOCHEQUE WHERE NROORDEN = " & NroOP & " ") > 0 Then
            'CODDEBITO
            CodDeb = funcion.Maximo("CODDEBITO", "ORDENPAGOCHEQUE WHERE NROORDEN = " & NroOP & "")
            ' For the cheque's debit, reads its slip number and whether the debit also appears
            ' among cheques issued from purchases.
            NumDeb = funcion.Maximo("NUMBOLETA", "DEBITOS WHERE CODDEBITO = " & Val(CodDeb) & "")
            CodChequeRelac = funcion.Maximo("CODDEBITO", "COMPRASCHEQUESEMITIDOS WHERE CODDEBITO = " & Val(CodDeb) & "")
            ' A slip number together with a link in COMPRASCHEQUESEMITIDOS lets the user choose to
            ' go on. A slip number without that link blocks the delete. No slip number lets the
            ' remaining checks run.
            If Val(NumDeb) <> 0 And Val(CodChequeRelac) <> 0 Then
                If MsgBox("La Factura ya tiene cheque gerado. " & vbNewLine & "Desea continuar de todas formas?", MsgBoxStyle.YesNo + MsgBoxStyle.Question, "Compra") = MsgBoxResult.No Then
                    ' TieneCheque is set to 1 only when the user declines here or at the retention
                    ' prompt.
                    TieneCheque = 1
                    Exit Sub
                End If
            ElseIf Val(NumDeb) <> 0 Then
                Principal.Mensaje("No se puede eliminar porque tiene un cheque emitido Nº " & NumDeb & " ", Me.WinPopup1)
                Exit Sub
            End If
        End If

        ' Looks for a retention in state 0 that includes this purchase. The same three outcomes as
        ' the cheque check then apply to its number and to its link in COMPRASRETENCION.
        If funcion.Maximo("RF.CODCOMPRA", "PAGORETENFACTURA RF INNER JOIN PAGORETENCION PR ON RF.CODRETEN = PR.CODRETEN WHERE PR.ESTADO = 0 AND RF.CODCOMPRA = " & Val(Me.TextBox1.Text) & "  ") > 0 Then

            CodRet = Principal.funcion.Validar_Tabla("CODRETEN", "PAGORETENFACTURA", "CODCOMPRA", Val(Me.TextBox1.Text) & "' ---", CStr(Principal.EmpCodigo))

            numRet = Principal.funcion.Descripcion_Tabla("NUMRETEN", "PAGORETENCION", "CODRETEN", CStr(CodRet), CStr(Principal.EmpCodigo))

            'ESTA ES PARA VERIFICAR SI SE GENERO UNA RETENCION EN COMPRAS
            CodOPAfectada = Principal.funcion.Maximo("CODRETEN", "COMPRASRETENCION WHERE CODRETEN = " & Val(CodRet) & "")

            If Val(numRet) <> 0 And Val(CodOPAfectada) <> 0 Then
                If MsgBox("La Factura ya tiene una Retención generada. " & vbNewLine & "Desea continuar de todas formas?", MsgBoxStyle.YesNo + MsgBoxStyle.Question, "Compra") = MsgBoxResult.No Then
                    TieneCheque = 1
                    Exit Sub
                End If
            ElseIf Val(numRet) <> 0 Then
                Principal.Mensaje("No se puede eliminar porque tiene aplicada la Retención Nº " & numRet & " ", Me.WinPopup1)
                Exit Sub
            End If
        End If

        ' A posted accounting entry, an entry in the purchase ledger (CODCONCOMPRA set) or a
        ' credit note each block the delete.
        If funcion.Maximo("CODCOMPRA", "MOVIASIENTOMOVI WHERE CODCOMPRA = " & Cod & " ") > 0 Then
            Principal.Mensaje("Esta compra no se puede eliminar porque ya fue generado el asiento correspondiente", Me.WinPopup1)
            Exit Sub
        End If
        If funcion.Maximo("CODCOMPRA", "COMPRAS WHERE CODCOMPRA = " & Cod & " And CODCONCOMPRA Is NOT NULL ") > 0 Then
            Principal.Mensaje("Esta compra no se puede eliminar porque ya fue generado en el Libro de Compras", Me.WinPopup1)
            Exit Sub
        End If
        If funcion.Maximo("CODCOMPRA", "PAGONOTACREDITO WHERE CODCOMPRA = " & Cod & " ") > 0 Then
            Principal.Mensaje("Esta compra no se puede eliminar porque tiene Nota de Crédito", Me.WinPopup1)
            Exit Sub
        End If

        If MsgBox("¿Desea eliminar el Comprobante?", MsgBoxStyle.YesNo + MsgBoxStyle.Question, "Compras") = MsgBoxResult.Yes Then
            ' Passes the code, the detail rows, the branch, voucher type and currency tags, the
            ' base amounts of the total and both exchange rates, the date and the voucher number.
            ' On success the form is cleared and the code list reloaded.
            If sentCompras.Eliminar(Val(Me.TextBox1.Text), Me.detCompra, Me.TextBox8.Tag, Principal.EmpCodigo, Me.TextBox3.Tag, Principal.UsuCodigo, Me.TextBox6.Tag, Me.TxtMoneda12.TxtMonedaBase, Me.TxtMoneda1.TxtMonedaBase, Me.TxtMoneda2.TxtMonedaBase, Me.Fecha1.FechaCadena, Me.TextBox4.Text, "") = True Then
                Principal.Mensaje("Registro eliminado correctamente", Me.WinPopup1)
                Call limpiar()
                CargarDatos = True
                Call VerificarDatos()
            Else
                Principal.Mensaje("El registro no se ha eliminado", Me.WinPopup1)
            End If
            Me.cmdNuevo.Focus()
        End If
    End Sub

    ''' <summary>
    ''' Returns True only when TextBox1 holds a code and no product in detCompra appears in a
    ''' purchase with a higher code. An empty detail with a code also returns True.
    ''' </summary>
    Private Function VerificarComprasPosteriores() As Boolean
        Dim CodProducto, Comp As Long

        VerificarComprasPosteriores = False
        If TextBox1.Text.Trim.Length = 0 Then Exit Function

        For Comp = 0 To detCompra.Rows.Count - 1
            ' Example: for purchase 50, if product 7 is in the detail and also in purchase 51, the
            ' query returns 7 and the function exits with False.
            CodProducto = Principal.funcion.Maximo("CODPRODUCTO", "COMPRASDETALLE" & _
                                                                  " WHERE CODPRODUCTO = " & detCompra.Rows(Comp)("CodProducto") & _
                                                                  " AND CODCOMPRA > " & Val(TextBox1.Text))
            If CodProducto > 0 Then
                Exit Function
            End If
        Next

        VerificarComprasPosteriores = True

    End Function

#Region "NAVEGACION DE BASE DE DATOS"
    ''' <summary>
    ''' Each navigation method resets EstadoDetalle, reloads the code list if flagged, moves the
    ''' position and rebinds the controls to the new current code.
    ''' </summary>
    Public Sub Primero()
        EstadoDetalle = 0
        VerificarDatos()
        Me.BindingContext(dtCodigo).Position = 0
        AsignarDataBinds()
    End Sub
    Public Sub Siguiente()
        EstadoDetalle = 0
        VerificarDatos()
        ' The CurrencyManager clamps Position to the valid range, so Siguiente on the last row and
        ' Anterior on the first leave the position where it is.
        Me.BindingContext(dtCodigo).Position += 1
        AsignarDataBinds()
    End Sub
    Public Sub Anterior()
        EstadoDetalle = 0
        VerificarDatos()
        Me.BindingContext(dtCodigo).Position -= 1
        AsignarDataBinds()
    End Sub
    Public Sub Ultimo()
        EstadoDetalle = 0
        VerificarDatos()
        Me.BindingContext(dtCodigo).Position = Me.BindingContext(dtCodigo).Count - 1
        AsignarDataBinds()
    End Sub

    ''' <summary>
    ''' Reloads dtCodigo for the current company only while CargarDatos is True, then clears the
    ''' flag so later calls reuse the same list.
    ''' </summary>
    Public Sub VerificarDatos()
        If CargarDatos = True Then
            dtCodigo.Rows.Clear()
            dtCodigo = Me.SentComprasFennobex.DsRecorrerCodigo(Principal.EmpCodigo)
            AsignarDataBinds()
            CargarDatos = False
        End If
    End Sub

    ''' <summary>
    ''' Shows the purchase at the current position of dtCodigo. It binds TextBox1 to the code,
    ''' fetches the header row for that code, fills the controls from it and then loads the detail,
    ''' payment and auxiliary grids.
    ''' </summary>
    Private Sub AsignarDataBinds()

        ' The clearing calls come before any Add because WinForms throws when a control property
        ' that is already bound is bound again.
        Call LimpiarDatabinds()
        Call LimpiarDatabindsMoneda()
        Me.TextBox1.DataBindings.Add(New Binding("Text", Me.dtCodigo, "CODCOMPRA"))

        dtDescripcion.Rows.Clear()

        ' Relies on the value the new binding has just placed in TextBox1; an empty box yields
        ' code 0.
        dtDescripcion = sentCompras.DsRecorrerDescripcion(Val(Me.TextBox1.Text), Principal.EmpCodigo)
        Me.TextBox2.DataBindings.Add(New Binding("Text", Me.dtDescripcion, "NUMPROVEEDOR"))
        Me.TextBox2.DataBindings.Add(New Binding("Tag", Me.dtDescripcion, "CODPROVEEDOR"))
        Me.Label19.DataBindings.Add(New Binding("Text", Me.dtDescripcion, "NOMBREPROVEEDOR"))
        Me.TextBox8.DataBindings.Add(New Binding("Text", Me.dtDescripcion, "NUMSUCURSAL"))
        Me.TextBox8.DataBindings.Add(New Binding("Tag", Me.dtDescripcion, "CODSUCURSAL"))
        Me.Label30.DataBindings.Add(New Binding("Text", Me.dtDescripcion, "DESSUCURSAL"))

        Me.TextBox3.DataBindings.Add(New Binding("Text", Me.dtDescripcion, "NUMTIPOCOMPRO"))
        Me.TextBox3.DataBindings.Add(New Binding("Tag", Me.dtDescripcion, "CODCOMPROBANTE"))
        Me.Label20.DataBindings.Add(New Binding("Text", Me.dtDescripcion, "DESCOMPROBANTE"))

        Me.TextBox4.DataBindings.Add(New Binding("Text", Me.dtDescripcion, "NUMCOMPRA"))
        Me.Fecha1.DataBindings.Add(New Binding("Text", Me.dtDescripcion, "FECHACOMPRA"))

        Me.TextBox12.DataBindings.Add(New Binding("Tag", Me.dtDescripcion, "CODCENTRO"))
        Me.TextBox11.DataBindings.Add(New Binding("Tag", Me.dtDescripcion, "CODTIPOGASTODET"))
        Me.TextBox12.DataBindings.Add(New Binding("Text", Me.dtDescripcion, "NUMCENTRO"))
        Me.TextBox11.DataBindings.Add(New Binding("Text", Me.dtDescripcion, "TIPOGASTODET"))
        Me.Label32.DataBindings.Add(New Binding("Text", Me.dtDescripcion, "DESCENTRO"))
        Me.Label35.DataBindings.Add(New Binding("Text", Me.dtDescripcion, "DESTIPOGASTO"))

        Me.TextBox6.DataBindings.Add(New Binding("Text", Me.dtDescripcion, "NUMMONEDA"))
        Me.TextBox6.DataBindings.Add(New Binding("Tag", Me.dtDescripcion, "CODMONEDA"))
        Me.Label21.DataBindings.Add(New Binding("Text", Me.dtDescripcion, "DESMONEDA"))
        Me.cmdFormaPago.DataBindings.Add(New Binding("Tag", Me.dtDescripcion, "FECHAPROCESO"))
        Me.TextBox23.DataBindings.Add(New Binding("Text", Me.dtDescripcion, "NROORDEN"))
        Me.TextBox24.DataBindings.Add(New Binding("Text", Me.dtDescripcion, "NROTIMBRADO"))
        Me.TextBox26.DataBindings.Add(New Binding("Text", Me.dtDescripcion, "NUMEROTOL"))
        Me.Label64.DataBindings.Add(New Binding("Text", Me.dtDescripcion, "NOMBREPDA"))
        Me.TextBox27.DataBindings.Add(New Binding("Text", Me.dtDescripcion, "CELGIRO"))

        If Me.TextBox26.Text.Length > 0 Then
            ' Replaces the bound name with the supplier whose NUMEROTOL matches; single quotes are
            ' doubled so the value stays a valid SQL literal.
            Me.Label64.Text = Principal.funcion.Descripcion_Tabla("max((RTRIM(APELLIDO)+' ' + RTRIM(NOMBRE)))", "PROVEEDOR", "NUMEROTOL", Me.TextBox26.Text.Trim.Replace("'", "''"), CStr(Principal.EmpCodigo))
        End If

        ' The key column argument carries the branch and voucher type conditions and ends in " AND
        ' IP", so the machine address becomes the value compared against IP.
        nomImpresora = Principal.funcion.Descripcion_Tabla("IMPRESORA", "DETPC", "CODSUCURSAL = " & Val(Me.TextBox8.Tag) & _
                                                            " AND CODCOMPROBANTE = " & Val(Me.TextBox3.Tag) & _
                                                            " AND IP", IpMaquina, CStr(Principal.EmpCodigo))

        ' Decimal settings are applied before the amount fields receive their values.
        Call decimalmoneda()
        Call DecimalCotizacion()
        Me.TextBox7.DataBindings.Add(New Binding("Text", Me.dtDescripcion, "NUMRESPONSABLE"))
        Me.Label29.DataBindings.Add(New Binding("Text", Me.dtDescripcion, "DESRESPONSABLE"))
        Me.TxtMoneda1.DataBindings.Add(New Binding("Text", Me.dtDescripcion, "COTIZACION1"))
        Me.TxtMoneda2.DataBindings.Add(New Binding("Text", Me.dtDescripcion, "COTIZACION2"))
        Me.TxtMoneda7.DataBindings.Add(New Binding("Text", Me.dtDescripcion, "TOTALEXENTA"))
        Me.TxtMoneda8.DataBindings.Add(New Binding("Text", Me.dtDescripcion, "TOTALGRAVADA"))
        Me.TxtMoneda10.DataBindings.Add(New Binding("Text", Me.dtDescripcion, "TOTALDESCUENTO"))
        Me.TxtMoneda11.DataBindings.Add(New Binding("Text", Me.dtDescripcion, "TOTALIVA"))
        Me.TxtMoneda12.DataBindings.Add(New Binding("Text", Me.dtDescripcion, "TOTALCOMPRA"))
        Me.TxtMoneda23.DataBindings.Add(New Binding("Text", Me.dtDescripcion, "BASEIMPONIBLE"))
        Me.TxtMoneda29.DataBindings.Add(New Binding("Text", Me.dtDescripcion, "IMPORTEORDENPAGO"))
        Me.TxtMoneda33.DataBindings.Add(New Binding("Text", Me.dtDescripcion, "IMPORTERETENCION"))
        Me.TextBox13.DataBindings.Add(New Binding("Text", Me.dtDescripcion, "MODALIDADPAGO"))
        Me.Label62.DataBindings.Add(New Binding("Text", Me.dtDescripcion, "USUARIO"))
        Me.TextBox28.DataBindings.Add(New Binding("TEXT", Me.dtDescripcion, "VERIFICADO"))

        ' VERIFICADO is read as text; only exactly "1" checks the box.
        If Me.TextBox28.Text = "1" Then
            Me.CheckBox1.Checked = True
        Else
            Me.CheckBox1.Checked = False
        End If

        ' The clearing calls run again once the values have been read, and TextoSQL is then
        ' applied to each amount field holding the value it was given.
        Call LimpiarDatabinds()
        Call LimpiarDatabindsMoneda()
        Me.TxtMoneda1.TextoSQL(Me.TxtMoneda1.Text)
        Me.TxtMoneda2.TextoSQL(Me.TxtMoneda2.Text)
        Me.TxtMoneda7.TextoSQL(Me.TxtMoneda7.Text)
        Me.TxtMoneda8.TextoSQL(Me.TxtMoneda8.Text)
        Me.TxtMoneda10.TextoSQL(Me.TxtMoneda10.Text)
        Me.TxtMoneda11.TextoSQL(Me.TxtMoneda11.Text)
        Me.TxtMoneda12.TextoSQL(Me.TxtMoneda12.Text)
        Me.TxtMoneda23.TextoSQL(Me.TxtMoneda23.Text)
        Me.TxtMoneda29.TextoSQL(Me.TxtMoneda29.Text)
        Me.TxtMoneda33.TextoSQL(Me.TxtMoneda33.Text)

        Call CargaPorcentajePrecio()

        ' The detail grid reloads only when actualizaDetalle is set.
        If actualizaDetalle = True Then
            Call CargaDetalle(0)
        End If

        cuentacuota = 0

        Call CargaFacturaPagar()
        Call CargaOrdenCompra()
        Call CargaGastoCompra()

        ' MODALIDADPAGO "1" selects RadioButton2 and disables the payment form button. Any other
        ' value, including empty, selects RadioButton1 and enables the button.
        If Me.TextBox13.Text = "1" Then
            Me.RadioButton1.Checked = False
            Me.RadioButton2.Checked = True
            Me.cmdFormaPago.Enabled = False
        Else
            Me.RadioButton1.Checked = True
            Me.RadioButton2.Checked = False
            Me.cmdFormaPago.Enabled = True
        End If

        Call CargarTarjetas()
        Call CargarDsnBinds()
        Call CargarSimCardBinds()
        Call CargarRangoGenerados()
        Call CargarFormaDePago()
        Call CargarTipoGasto()
        ' The branch code is taken last, after all loads have run on the current record.
        COD_SUCURSAL = Me.TextBox8.Tag
    End Sub
#End Region

    ''' <summary>
    ''' Each of these loaders acts only when a code is shown. With a code and no rows the grid is
    ''' unbound; without a code the grid keeps whatever it showed before.
    ''' </summary>
    Private Sub CargarTarjetas()

        If TextBox1.Text.Trim.Length > 0 Then
            detTarjeta = sentCompras.CargarTarjetas(TextBox1.Text)
            If detTarjeta.Rows.Count > 0 Then
                dgTarjeta.DataSource = detTarjeta
            Else
                dgTarjeta.DataSource = Nothing
            End If
        End If

    End Sub

    ''' <summary>
    ''' Same pattern as CargarTarjetas, except that a grid style is applied, and only when rows
    ''' exist.
    ''' </summary>
    Private Sub CargarDsnBinds()

        If TextBox1.Text.Trim.Length > 0 Then
            detDsn = sentCompras.CargarDsn(TextBox1.Text)
            If detDsn.Rows.Count > 0 Then
                dgDsn.DataSource = detDsn
                Call MakeStyleDSN()
            Else
                dgDsn.DataSource = Nothing
            End If
        End If

    End Sub

    Private Sub CargarSimCardBinds()

        If TextBox1.Text.Trim.Length > 0 Then
            detSimcard = sentCompras.CargarSimCard(TextBox1.Text)
            If detSimcard.Rows.Count > 0 Then
                dgSimcard.DataSource = detSimcard
                Call MakeStyleSimcard()
            Else
                dgSimcard.DataSource = Nothing
            End If
        End If

    End Sub

    Private Sub CargarRangoGenerados()

        If TextBox1.Text.Trim.Length > 0 Then
            detRango = sentCompras.CargarRangosGenerados(TextBox1.Text)
            If detRango.Rows.Count > 0 Then
                dgRangosGenerados.DataSource = detRango
                Call MakeStyleRangosGenerados()
            Else
                dgRangosGenerados.DataSource = Nothing
            End If
        End If

    End Sub

#End Region

End Class
End Namespace

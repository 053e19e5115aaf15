' Handles two jobs on the retail sales form: re-sending a sale's electronic receipt and adding
' gift cards to the sale detail. For a resend, the user picks a sale, and reenvioventa asks the
' status service about it. Depending on the reported state, it either regenerates and resubmits
' the batch or stores the returned electronic data, and then prints. For a gift card,
' ExistenciaTarjetadeRegalo checks the card and loads its product into the detail controls, then
' AgregarTDJ rejects duplicates and appends a row to dtTDJRegalo through MakeDataSetTDJ.
' dtTDJRegalo, built by MakeTableTDJ and refilled by RecuperarTarjetaRegalo, must exist before any
' of these add or filter rows.
Imports Funcion
Imports BD.Persistencia
Imports BD.DB
Imports System.Data.SqlClient
Imports SentVentas
Imports JalreNix
Imports SentTransferencias

Namespace Stock
Partial Public Class VentasMinoristas
    Inherits System.Windows.Forms.Form

#Region "Variables"

#End Region

#Region "METODOS DE CONSULTA DE RUC"


    'TIEMPO DE CONSULTA AL SET
    Private Sub bwConsultarRuc_RunWorkerCompleted(ByVal sender As System.Object, ByVal e As System.ComponentModel.RunWorkerCompletedEventArgs)
        ' The save button is shown again whatever the RUC query returned; an empty mensajeBw
        ' changes nothing else.
        cmdGrabar.Visible = True
        If mensajeBw.Trim <> "" Then
            If mensajeBw = "NULL" Then
                Mensaje("Sin Retorno de la SET para la consulta del ESTADO DEL CLIENTE", WinPopup1)
                Label55.Text = lbl_estado

            ElseIf mensajeBw.Trim = "Fisico" Then
                ' Only the "Fisico" case trims mensajeBw before comparing, so the other values
                ' must match exactly or they fall through to the Else branch that clears the
                ' label.
                Mensaje("El cliente cuenta con un ESTADO : " + estado + " La facturacion continuaria", WinPopup1)
                Label55.Text = "ESTADO RUC : " + lbl_estado
            ElseIf mensajeBw = "Juridico" Then
                ' A legal-entity client blocks invoicing with a modal box, clears the status label
                ' and returns focus to TextBox2 so another client can be entered.
                MsgBox("No se puede continuar la FACTURACION ya que el CLIENTE es JURIDICO y se encuentra en ESTADO " + estado)
                Label55.Text = ""
                TextBox2.Focus()

            ElseIf mensajeBw = "ACT" Then
                Mensaje("El cliente cuenta con un ESTADO : " + estado + " La facturacion continuaria", WinPopup1)
                Label55.Text = "ESTADO RUC : " + lbl_estado
            Else
                Label55.Text = ""
            End If
        Else

        End If
    End Sub
#End Region

    Private Sub txt_numventa1_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_numventa1.KeyPress
        ' Any key whose character is not in StringCadena is turned into 0 and swallowed at the end
        ' of the handler, so Enter and '*' only work if StringCadena contains them.
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If InStr(StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else

            ' Enter on an empty box moves straight to the resend button.
            If KeyAscii = 13 Then
                If txt_numventa1.Text = "" Then
                    btn_reenviarset.Focus()
                End If
            End If

            ' The '*' key opens the sale lookup, limited to receipt type '310' sales by the
            ' current user that have no CDC yet and were made today.
            If (KeyAscii = 42) Then
                Buscar_Tabla("VENTAS V INNER JOIN TIPOCOMPROBANTE TC ON V.CODCOMPROBANTE = TC.CODCOMPROBANTE INNER JOIN CLIENTES C ON V.CODCLIENTE = C.CODCLIENTE", "V.FECHAVENTA", "V.CODVENTA", "V.NUMVENTA", "Buscar Venta", "TC.NUMTIPOCOMPRO = '310' AND V.CODUSUARIO = " & UsuCodigo & "AND ISNULL(V.CDC, '') = '' AND CONVERT(DATE,v.FECHAVENTA) = CONVERT(DATE,GETDATE()) " & " AND V.CODEMPRESA = ", "", "", "LTRIM(C.NOMBRE + '' + C.APELLIDO)", "Cliente", "", "", "", "", "", "", "", "", 0, "100")
                ' A zero key means nothing was picked. Otherwise Tag keeps the CODVENTA key that
                ' btn_reenviarset sends, and Text shows the sale number.
                If Campo_clave_tablas = 0 Then
                    txt_numventa1.Tag = 0
                    txt_numventa1.Text = ""
                Else
                    txt_numventa1.Tag = Campo_clave_tablas
                    txt_numventa1.Text = Campo_numero_tablas
                End If
                ' Marks the '*' as handled so it is not typed into the box.
                e.Handled = True
            End If
        End If
        If KeyAscii = 0 Then e.Handled = True
    End Sub

    Private Sub btn_ReenvioVenta_Click(sender As Object, e As EventArgs) Handles btn_ReenvioVenta.Click
        ' Only a receipt type whose ELECTRONICO flag is 1 may be resent; TextBox3.Tag holds the
        ' receipt type code.
        Dim EsComprobanteElectronic As Short = sentFuncion.Validar_Tabla("ELECTRONICO", "TIPOCOMPROBANTE", "CODCOMPROBANTE", TextBox3.Tag, EmpCodigo)
        If EsComprobanteElectronic = 1 Then

            ' TextBox1 holds the sale key; reenvioventa writes that same key back into TextBox1
            ' before printing.
            reenvioventa(TextBox1.Text)
        Else
            Mensaje("No corresponde a un comprobante Electronico" & vbNewLine & "Verifique en RANGO COMPROBANTE ", WinPopup1)
            Exit Sub
        End If
    End Sub

    Private Sub btn_reenviarset_Click(sender As Object, e As EventArgs) Handles btn_reenviarset.Click
        ' Sends the CODVENTA chosen in the lookup, without the electronic-type check that
        ' btn_ReenvioVenta makes.
        reenvioventa(txt_numventa1.Tag)
    End Sub

    Private Sub txt_numventa1_Validated(sender As Object, e As EventArgs) Handles txt_numventa1.Validated

    End Sub

    Private Sub btn_salir_Click(sender As Object, e As EventArgs) Handles btn_salir.Click
        ' Only the text is cleared; txt_numventa1.Tag keeps the last chosen key.
        pnl_Reenvio.Visible = False
        txt_numventa1.Text = ""
    End Sub

    ''' <summary>
    ''' numventa is the CODVENTA key, not the printed number; the printed NUMVENTA is read from
    ''' VENTAS with it.
    ''' </summary>
    Private Sub reenvioventa(numventa As String)

        ' The status query uses the FAC_URL3 address, while resubmission below uses FAC_URL.
        URL = sentFuncion.Descripcion_Tabla("FAC_URL3", "VENTASCONFIG", " CODEMPRESA = " & EmpCodigo & "---AVE MARIA", "", EmpCodigo)
        ConsultaFactura = New ReEnvio_ReConsulta(URL)
        Dim resultadoLote As Boolean
        Dim NumVentaResultado As String = sentFuncion.Descripcion_Tabla("NUMVENTA", "VENTAS", "CODVENTA", numventa, EmpCodigo)
        Dim nro1 As String
        Dim nro2 As String
        Dim nro3 As String
        ' An empty or "0" lookup result means no sale matches the key.
        If String.IsNullOrEmpty(NumVentaResultado) OrElse NumVentaResultado = "0" Then
            Mensaje("Seleccione una venta", WinPopup1)
            Exit Sub
        End If
        ' NUMVENTA must have at least 13 characters or Substring throws. For example,
        ' "0010020000123" splits into "001", "002" and "0000123".
        nro1 = NumVentaResultado.Substring(0, 3)
        nro2 = NumVentaResultado.Substring(3, 3)
        nro3 = NumVentaResultado.Substring(6, 7)
        Dim Resp As JalreNix.ReEnvio_ReConsulta

        ' The three parts plus NroTimbrado identify the receipt for the status service.
        Resp = ConsultaFactura.ConsultaEstadoFactura(nro1, nro2, NroTimbrado, nro3, 1)
        ' A Resultado other than "0" means the service reported a state, which picks the branch.
        ' "0" goes to the resend path at the end.
        If Resp.Resultado <> "0" Then
            ' Both rejected states regenerate the XML and resubmit through a new Ws built on
            ' FAC_URL. The KUDE format comes from DETPC for this branch, receipt type and machine
            ' IP. .Result blocks the form until the submission finishes, and printing happens only
            ' on success.
            If Resp.EstadoProceso = "RECHAZADO_REINGRESADO" Then
                sentVentas.RegenerarXML(numventa, EmpCodigo, 1)
                FAC_URL = sentFuncion.Descripcion_Tabla("FAC_URL", "VENTASCONFIG", " CODEMPRESA = " & EmpCodigo & "---AVE MARIA", "", EmpCodigo)
                FacturacionElectronicaServices = New JalreNix.Ws(FAC_URL)
                Dim FORMAT_KUDE As String = funcion.Descripcion_Tabla("FORMATO_KUDE", "DETPC", "CODSUCURSAL = " & codSucursalPertenece & " AND CODCOMPROBANTE = " & TextBox3.Tag & " AND IP", IpMaquina, EmpCodigo)
                resultadoLote = FacturacionElectronicaServices.ProcesarLotePorFactura(numventa, FORMAT_KUDE, CShort(EmpCodigo), 2).Result
                If resultadoLote = True Then
                    TextBox1.Text = numventa
                    Imprimir(False)
                End If
            ElseIf Resp.EstadoProceso = "RECHAZADO" Then
                sentVentas.RegenerarXML(numventa, EmpCodigo, 1)
                FAC_URL = sentFuncion.Descripcion_Tabla("FAC_URL", "VENTASCONFIG", " CODEMPRESA = " & EmpCodigo & "---AVE MARIA", "", EmpCodigo)
                FacturacionElectronicaServices = New JalreNix.Ws(FAC_URL)
                Dim FORMAT_KUDE As String = funcion.Descripcion_Tabla("FORMATO_KUDE", "DETPC", "CODSUCURSAL = " & codSucursalPertenece & " AND CODCOMPROBANTE = " & TextBox3.Tag & " AND IP", IpMaquina, EmpCodigo)
                resultadoLote = FacturacionElectronicaServices.ProcesarLotePorFactura(numventa, FORMAT_KUDE, CShort(EmpCodigo), 2).Result
                If resultadoLote = True Then
                    TextBox1.Text = numventa
                    Imprimir(False)
                End If

            ElseIf Resp.EstadoProceso = "INGRESADO" Then
                ' Already accepted receipts are not resubmitted. The KUDE, electronic ID, CDC and
                ' signed XML returned by the query are stored against the numeric sale key, and
                ' the receipt is printed.
                SentTransf.UpdateTransfElectronica(Val(numventa), Resp.KUDE, Resp.ID_ELECTRONICA, Resp.CDC, Resp.XML_FIRMADO, 2)
                TextBox1.Text = numventa
                Imprimir(False)
            ElseIf Resp.EstadoProceso = "APROBADO" Then
                SentTransf.UpdateTransfElectronica(Val(numventa), Resp.KUDE, Resp.ID_ELECTRONICA, Resp.CDC, Resp.XML_FIRMADO, 2)
                TextBox1.Text = numventa
                Imprimir(False)
            Else
                ' Any other state leaves the sale untouched and only informs the user.
                Mensaje("El comprobante cuenta con estado: " & Resp.EstadoProceso & vbNewLine & "Ya no puede ser reingresado", WinPopup1)

            End If
        Else
            ' Same regenerate-and-submit sequence as the rejected branches, but a success here
            ' does not print.
            sentVentas.RegenerarXML(numventa, EmpCodigo, 1)
            FAC_URL = sentFuncion.Descripcion_Tabla("FAC_URL", "VENTASCONFIG", " CODEMPRESA = " & EmpCodigo & "---AVE MARIA", "", EmpCodigo)
            FacturacionElectronicaServices = New JalreNix.Ws(FAC_URL)
            Dim FORMAT_KUDE As String = funcion.Descripcion_Tabla("FORMATO_KUDE", "DETPC", "CODSUCURSAL = " & codSucursalPertenece & " AND CODCOMPROBANTE = " & TextBox3.Tag & " AND IP", IpMaquina, EmpCodigo)
            resultadoLote = FacturacionElectronicaServices.ProcesarLotePorFactura(numventa, FORMAT_KUDE, CShort(EmpCodigo), 2).Result
            ' reintentoEnvios lives outside this method, so it counts consecutive failed
            ' submissions across calls, and any success resets it.
            If resultadoLote = True Then
                TextBox1.Text = numventa
                reintentoEnvios = 0
            Else
                reintentoEnvios += 1
            End If
            ' On the third consecutive failure the counter restarts, and the user may print a
            ' delivery note instead; Imprimir(True) is used only here. For example, fail, fail,
            ' success, fail never reaches 3.
            If reintentoEnvios = 3 Then
                reintentoEnvios = 0
                Dim paso As DialogResult
                paso = MessageBox.Show("No se encuentra conexion en este momento, ¿Desea imprimir una Nota de Entrega de Mercaderías?", "Impresión de Comprobantes", MessageBoxButtons.YesNo, MessageBoxIcon.Question)
                If paso = DialogResult.Yes Then
                    Imprimir(True)
                End If
            End If
        End If
    End Sub

    Private Sub TextBox2_TextChanged(sender As Object, e As EventArgs) Handles TextBox2.TextChanged

    End Sub

    Private Sub TextBox2_TabIndexChanged(sender As Object, e As EventArgs) Handles TextBox2.TabIndexChanged

    End Sub

    Private Sub TextBox3_TextChanged(sender As Object, e As EventArgs) Handles TextBox3.TextChanged

    End Sub

    Private Sub TextBox9_TextChanged(sender As Object, e As EventArgs) Handles TextBox9.TextChanged

    End Sub

    Private Sub TextBox4_Click(sender As Object, e As EventArgs)

    End Sub

    Private Sub TextBox4_Click_1(sender As Object, e As EventArgs) Handles TextBox4.Click

    End Sub

    Private Sub dgDetalle_Navigate(sender As Object, ne As NavigateEventArgs) Handles dgDetalle.Navigate

    End Sub

    Private Sub TextBox14_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TextBox14.KeyPress


    End Sub

    Private Sub TextBox19_TextChanged(sender As Object, e As EventArgs) Handles TextBox19.TextChanged

    End Sub

    Private Sub TxtMoneda28_TextChanged(sender As Object, e As EventArgs) Handles TxtMoneda28.TextChanged

    End Sub

    Private Sub TxtMoneda3_TextChanged(sender As Object, e As EventArgs) Handles TxtMoneda3.TextChanged

    End Sub

    Private Sub TextBox1_TextChanged(sender As Object, e As EventArgs) Handles TextBox1.TextChanged

    End Sub

    Private Sub TxtMoneda4_TextChanged(sender As Object, e As EventArgs) Handles TxtMoneda4.TextChanged

    End Sub

    Private Sub dgDetalle_TabIndexChanged(sender As Object, e As EventArgs) Handles dgDetalle.TabIndexChanged

    End Sub
    ''' <summary>
    ''' The card's CODTARJETA is searched first in the user's branch, then in the branch in
    ''' TextBox17.Tag. A missing row gives Nothing, which converts to 0, so 0 means not found in
    ''' either branch.
    ''' </summary>
    Private Sub ExistenciaTarjetadeRegalo(numtarjetaTDJ As Long, codigotarjeta As String)
        Dim codigotarjeta2 As Long
        codigotarjeta2 = sentFuncion.ExecuteScalar("SELECT ISNULL(CODTARJETA,0) FROM TARJETAREGALO where NUMTARJETA = " & numtarjetaTDJ & " AND CODSUCURSAL = " & codSucursalPertenece)
        If codigotarjeta2 = 0 Then
            'NO TIENE TARJETA DEVUELTA AUN
            codigotarjeta2 = sentFuncion.ExecuteScalar("SELECT ISNULL(CODTARJETA,0) FROM TARJETAREGALO where NUMTARJETA = " & numtarjetaTDJ & " AND CODSUCURSAL = " & TextBox17.Tag)
        End If
        If codigotarjeta2 <> 0 Then
            Dim cantidaddias As String
            ' The lot's validity days are read by card number alone, with no branch filter.
            cantidaddias = sentFuncion.ExecuteScalar("SELECT CANTIDADDIAS FROM TARJETAREGALO TR INNER JOIN LOTESTARJETAS LT ON TR.CODLOTETARJETA = LT.CODLOTETARJETA WHERE TR.NUMTARJETA = " & numtarjetaTDJ)
            ' A card with a null or zero CODVENTA is unsold; any other value rejects it.
            If sentFuncion.ExecuteScalar("SELECT ISNULL(CODVENTA,0) FROM TARJETAREGALO where NUMTARJETA = " & numtarjetaTDJ) = 0 Then
                Dim cantidad As Decimal
                cantidad = 1
                ' The product is found by CODIGOORIGINAL equal to the numeric card code; its
                ' barcode fills TextBox9 and its key goes into TextBox9.Tag, which MakeDataSetTDJ
                ' later reads.
                TextBox9.Text = funcion.Descripcion_Tabla("CODIGOBARRA", "PRODUCTOS", "CODIGOORIGINAL", Val(codigotarjeta), EmpCodigo)
                TextBox9.Tag = funcion.Descripcion_Tabla("CODPRODUCTO", "PRODUCTOS", "CODIGOORIGINAL", Val(codigotarjeta), EmpCodigo)
                ' vueltaregalo stays 1 only while the two validation handlers are called from
                ' here, and is reset to 0 right after them.
                vueltaregalo = 1
                TextBox9_Validated(Nothing, Nothing)
                TxtMoneda3.Text = cantidad
                TxtMoneda3.TextoSQL(TxtMoneda3.Text)
                ' The filter picks the row for this detail line and product. When EstadoDetalle is
                ' 2 the current Linea is used, otherwise the next line number, e.g. 3 detail rows
                ' give Lin = 4. MakeDataSetTDJ uses the same rule.
                If EstadoDetalle = 2 Then
                    dtTDJRegalo.DefaultView.RowFilter = "Lin = " & Linea & " and CodProducto = " & TextBox9.Tag
                Else
                    dtTDJRegalo.DefaultView.RowFilter = "Lin = " & detVentas.Rows.Count + 1 & " and CodProducto = " & TextBox9.Tag
                End If
                TxtMoneda3_Validated(Nothing, Nothing)
                vueltaregalo = 0
                ' The card is added only if validation left a positive price in TxtMoneda4;
                ' otherwise the detail is cleared.
                If Val(TxtMoneda4.Text) > 0 Then
                    AgregarTDJ(codigotarjeta2, numtarjetaTDJ, TxtMoneda4.Text, cantidaddias)
                    TextBox9.Focus()
                Else
                    limpiarDetalle()
                    codigotarjeta2 = 0
                    numtarjetaTDJ = 0
                    cantidaddias = 0
                    Mensaje("El producto no tiene asignado precio para la venta", WinPopup1)
                    TextBox9.Focus()
                End If
            Else
                Mensaje("Esta Tarjeta ya fue vendida, Favor Verificar", WinPopup1)
                limpiarDetalle()
                TextBox9.Focus()
                Exit Sub
            End If
        Else
            Mensaje("Esta Tarjeta no se encuentra disponible para el uso en esta sucursal", WinPopup1)
            limpiarDetalle()
            TextBox9.Focus()
            Exit Sub
        End If

    End Sub

    ''' <summary>
    ''' Creates a new empty table each call, so any card rows already held are lost. Monto is a
    ''' string column.
    ''' </summary>
    Private Sub MakeTableTDJ()
        dtTDJRegalo = New DataTable("dtTDJRegalo")
        Dim colLinea As New DataColumn("Lin", GetType(Long))
        Dim codtarjeta As New DataColumn("CodTarjeta", GetType(Long))
        Dim numtarjeta As New DataColumn("NumTarjeta", GetType(Long))
        Dim monto As New DataColumn("Monto", GetType(String))
        Dim producto As New DataColumn("CodProducto", GetType(Long))
        Dim dia As New DataColumn("CantDiaVen", GetType(Long))
        Dim codigodeb As New DataColumn("CodDebito", GetType(Long))
        Dim tipodeb As New DataColumn("CodTipoDebito", GetType(Long))
        Dim cuenta As New DataColumn("Numcuenta", GetType(String))
        Dim benef As New DataColumn("NombreBene", GetType(String))
        Dim tipocheque As New DataColumn("CodTipoCheque", GetType(Long))
        Dim banco As New DataColumn("CodBanco", GetType(Long))
        Dim ubicacion As New DataColumn("CodUbicacion", GetType(Long))

        dtTDJRegalo.Columns.Add(colLinea)
        dtTDJRegalo.Columns.Add(codtarjeta)
        dtTDJRegalo.Columns.Add(numtarjeta)
        dtTDJRegalo.Columns.Add(monto)
        dtTDJRegalo.Columns.Add(producto)
        dtTDJRegalo.Columns.Add(dia)
        dtTDJRegalo.Columns.Add(codigodeb)
        dtTDJRegalo.Columns.Add(tipodeb)
        dtTDJRegalo.Columns.Add(cuenta)
        dtTDJRegalo.Columns.Add(benef)
        dtTDJRegalo.Columns.Add(tipocheque)
        dtTDJRegalo.Columns.Add(banco)
        dtTDJRegalo.Columns.Add(ubicacion)

    End Sub
    ''' <summary>
    ''' Appends one row whose Lin follows the same EstadoDetalle rule as the filter in
    ''' ExistenciaTarjetadeRegalo. CodProducto comes from TextBox9.Tag, so the product must still be
    ''' loaded.
    ''' </summary>
    Private Sub MakeDataSetTDJ(codtarjeta As Long, numtarjeta As Long, montotarjeta As String, cantdiasven As Integer)

        dtTDJRegalo.Rows.Add(dtTDJRegalo.NewRow)
        If EstadoDetalle = 2 Then
            dtTDJRegalo.Rows(dtTDJRegalo.Rows.Count - 1)("Lin") = Linea
        Else
            dtTDJRegalo.Rows(dtTDJRegalo.Rows.Count - 1)("Lin") = detVentas.Rows.Count + 1
        End If

        dtTDJRegalo.Rows(dtTDJRegalo.Rows.Count - 1)("CodTarjeta") = codtarjeta
        dtTDJRegalo.Rows(dtTDJRegalo.Rows.Count - 1)("NumTarjeta") = numtarjeta
        dtTDJRegalo.Rows(dtTDJRegalo.Rows.Count - 1)("Monto") = montotarjeta
        dtTDJRegalo.Rows(dtTDJRegalo.Rows.Count - 1)("CodProducto") = TextBox9.Tag
        dtTDJRegalo.Rows(dtTDJRegalo.Rows.Count - 1)("CantDiaVen") = cantdiasven
        ' The debit and cheque columns are copied from form-level values; CodDebito is left empty
        ' here.
        dtTDJRegalo.Rows(dtTDJRegalo.Rows.Count - 1)("CodTipoDebito") = CODTIPODEBITO
        dtTDJRegalo.Rows(dtTDJRegalo.Rows.Count - 1)("Numcuenta") = NUMCUENTA
        dtTDJRegalo.Rows(dtTDJRegalo.Rows.Count - 1)("NombreBene") = NOMBREBENE
        dtTDJRegalo.Rows(dtTDJRegalo.Rows.Count - 1)("CodTipoCheque") = CODTIPOCHEQUE
        dtTDJRegalo.Rows(dtTDJRegalo.Rows.Count - 1)("CodBanco") = CODBANCO
        dtTDJRegalo.Rows(dtTDJRegalo.Rows.Count - 1)("CodUbicacion") = CODUBICACION

    End Sub
    Private Sub AgregarTDJ(codtarjeta As Long, numtarjeta As Long, montotarjeta As String, cantdiasven As Long)

        Dim valFila As Integer
        ' A linear scan by NumTarjeta. The same card already in the table is rejected and the
        ' detail cleared, so no card appears on two lines.
        For valFila = 0 To dtTDJRegalo.Rows.Count - 1
            If dtTDJRegalo.Rows.Count > 0 Then
                If dtTDJRegalo.Rows(valFila)("NumTarjeta") = numtarjeta Then
                    Mensaje("La tarjeta ya existe en la linea del detalle", WinPopup1)
                    codtarjeta = 0
                    numtarjeta = 0
                    montotarjeta = 0
                    cantdiasven = 0
                    limpiarDetalle()
                    Exit Sub
                End If
            End If
        Next

        ' The card row is written before agregarDetalle, so its Lin is computed from
        ' detVentas.Rows.Count before that call.
        MakeDataSetTDJ(codtarjeta, numtarjeta, montotarjeta, cantdiasven)
        agregarDetalle()

        codtarjeta = 0
        numtarjeta = 0
        montotarjeta = 0
        cantdiasven = 0

    End Sub
    Private Sub txt_numventa1_TextChanged(sender As Object, e As EventArgs) Handles txt_numventa1.TextChanged

    End Sub

    Private Sub Borrar1_Click(sender As Object, e As EventArgs) Handles Borrar1.Click

    End Sub

    ''' <summary>
    ''' Rebuilds dtTDJRegalo from the stored sale, clearing existing rows first. Lin comes from
    ''' LINEANUMERO and CodDebito from DEBITO. The debit type, account, beneficiary, cheque, bank
    ''' and location columns stay empty.
    ''' </summary>
    Private Sub RecuperarTarjetaRegalo(codventa As Long)
        dtDescripcion = sentVentas.DsRecorrerTDJ(codventa)

        Dim reg As Integer = 0
        dtTDJRegalo.Rows.Clear()
        If dtDescripcion.Rows.Count > 0 Then
            For reg = 0 To dtDescripcion.Rows.Count - 1
                Dim codtarjeta As Long = 0
                Dim numtarjeta As Long = 0
                Dim iddebito As Long = 0
                Dim monto As Decimal = 0
                Dim diasven As Integer = 0
                Dim codproducto As Integer = 0
                codtarjeta = dtDescripcion.Rows(reg)("CODTARJETA")
                numtarjeta = dtDescripcion.Rows(reg)("NUMTARJETA")
                ' The decimal amount is stored in the string Monto column.
                monto = dtDescripcion.Rows(reg)("MONTO")
                diasven = dtDescripcion.Rows(reg)("DIASVEN")
                iddebito = dtDescripcion.Rows(reg)("DEBITO")
                codproducto = dtDescripcion.Rows(reg)("CODPRODUCTO")

                dtTDJRegalo.Rows.Add(dtTDJRegalo.NewRow)
                dtTDJRegalo.Rows(dtTDJRegalo.Rows.Count - 1)("Lin") = dtDescripcion.Rows(reg)("LINEANUMERO")
                dtTDJRegalo.Rows(dtTDJRegalo.Rows.Count - 1)("CodTarjeta") = codtarjeta
                dtTDJRegalo.Rows(dtTDJRegalo.Rows.Count - 1)("NumTarjeta") = numtarjeta
                dtTDJRegalo.Rows(dtTDJRegalo.Rows.Count - 1)("Monto") = monto
                dtTDJRegalo.Rows(dtTDJRegalo.Rows.Count - 1)("CantDiaVen") = diasven
                dtTDJRegalo.Rows(dtTDJRegalo.Rows.Count - 1)("CodDebito") = iddebito
                dtTDJRegalo.Rows(dtTDJRegalo.Rows.Count - 1)("CodProducto") = codproducto

            Next
        End If
    End Sub

    ''' <summary>
    ''' While saving is enabled and the detail has lines, closing needs supervisor approval. The
    ''' dialog's Tag set to False cancels the close.
    ''' </summary>
    Private Sub VentasMinoristas_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        Dim sentSupervisor As New AccesoSupervisor
        Dim sentFacturasMinoristas As New VentasMinoristas
        If cmdGrabar.Enabled = True Then
            If detVentas.Rows.Count > 0 Then
                ' Principal.Texto tells the supervisor dialog which action is being authorized.
                Principal.Texto = ""
                Principal.Texto = "Cancelar Venta"
                sentSupervisor.ShowDialog()
                If sentSupervisor.Tag = False Then
                    e.Cancel = True
                End If
            End If
        Else
            sentFacturasMinoristas.Dispose()
        End If
        sentSupervisor.Dispose()
    End Sub

End Class
End Namespace

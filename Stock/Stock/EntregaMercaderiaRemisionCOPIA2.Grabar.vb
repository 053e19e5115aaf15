' Saves a delivery note (remision) for the sale shown on the form and then runs its follow-up
' steps. It also handles cancel, delete and record navigation. Grabar checks the header, asks for
' the invoice number again as confirmation, and rewrites each detEntrega row: costs converted by
' currency, delivered quantity, and branch number turned into branch code. It then hands the table
' to insertarventa. If nothing is saved, a snapshot restores the rows. After a save, the
' electronic document, printing and the automatic internal transfer run in that order. Navigation
' shares dsRecorrer, CargarDatos and EstadoDetalle: VerificarDatos reloads only when CargarDatos
' is True, and AsignarDataBinds rebinds the header. Option Compare Text makes every string "=" and
' "<>" here case-insensitive.
Option Compare Text

Imports MetroFramework
Imports Funcion
Imports System.Threading
Imports SentInformes.Informes

Namespace stock
Partial Public Class EntregaMercaderiaRemisionCOPIA2
    ''' <summary>
    ''' Checks run in a fixed order: detail rows, invoice type against client 10000, vehicle,
    ''' driver, electronic data, then the typed confirmation number. Only after all of them pass are
    ''' the rows of detEntrega rewritten.
    ''' </summary>
    Private Sub Grabar()

        Dim dec As New TxtMoneda.TxtMoneda
        If detEntrega.Rows.Count = 0 Then
            Mensaje("El comprobante número " & TextBox4.Text & " no contiene lineas de Detalle ")
        Else
            ' Invoice types FCON and FCRE are refused for client number 10000. Unlike the other
            ' checks, this one clears the form through limpiar instead of just moving focus.
            If (UCase(TextBox35.Text.Trim) = "FCON" Or UCase(TextBox35.Text.Trim) = "FCRE") And Val(TextBox2.Text) = 10000 Then
                Mensaje("No está permitido realizar facturas contado o crédito a un cliente innominado.")
                limpiar()
            ElseIf RTrim(TextBox32.Text) = "" Then
                Mensaje("Ingrese un Vehiculo")
                TextBox32.Focus()
            ElseIf RTrim(TextBox33.Text) = "" Then
                Mensaje("Ingrese un Chofer")
                TextBox33.Focus()
            Else
                '---------------------------------------------------------------------------------
                '----------------------FACTURACION ELECTRONICO------------------------------------
                '---------------------------------------------------------------------------------
                If Principal.PCElectronico Then
                    ' In electronic mode a Tag of 0 counts as not chosen. All four remission
                    ' fields must be set, or the panel holding them is brought forward and the
                    ' save stops.
                    If TxtResponsableremision.Tag = 0 Or TxtResponsablecosto.Tag = 0 Or TxtCondicionnegociacion.Tag = 0 Or TxtMotivoemision.Tag = 0 Then
                        Mensaje("Verifique los datos de la remision")
                        PanelFE.BringToFront()
                        PanelFE.Visible = True
                        TxtResponsablecosto.Focus()
                        Exit Sub
                    End If
                End If
                '---------------------------------------------------------------------------------
                Dim f As New ConfirmarEntrega
                Dim Posicion_x, Posicion_y As Integer
                Posicion_x = 200
                Posicion_y = 40


                ' The confirmation dialog opens at a fixed point (200, 40). Its TextBox2 value is
                ' read after ShowDialog returns and before Dispose.
                f.StartPosition = FormStartPosition.Manual
                f.Location = New System.Drawing.Point(Posicion_x, Posicion_y)
                Dim s As Object
                s = 0
                f.Text = "Confirmar Entrega - Venta"
                f.TextBox2.Focus()
                f.ShowDialog()
                s = f.TextBox2.Text
                f.Dispose()

                ' For these four types only characters 8 to 13 of the number must match. For
                ' "ABCDEFG123456X", Substring(7, 6) gives "123456". A number shorter than 13
                ' characters makes Substring throw.
                If TextBox3.Text = "CON" Or TextBox3.Text = "CRE" Or TextBox3.Text = "FCON" Or TextBox3.Text = "FCRE" Then
                    If TextBox4.Text.Substring(7, 6) <> s Then
                        Mensaje("Verifique el Número de factura, Ingrese correctamente!!")
                        TextBox4.Focus()
                        Exit Sub
                    End If
                Else
                    ' Any other type must match the whole number, ignoring case because of Option
                    ' Compare Text.
                    If TextBox4.Text <> s Then
                        Mensaje("Verifique el Número de factura, Ingrese correctamente!!")
                        TextBox4.Focus()
                        Exit Sub
                    End If
                End If

                ' Row i of detEntregaDetVentas is read next to row i of detEntrega, so that table
                ' must have at least as many rows, in the same order.
                Dim cant As Integer = detEntrega.Rows.Count - 1
                Dim i As Integer
                Dim Acumlado As New Decimal
                Dim CantVentas, Entregar, EntregaAc As Decimal
                Dim detAuxlicar As Decimal
                Dim detAuxlicarLocal As Decimal
                Dim detAuxlotes As Decimal
                Dim Suc As String
                ' The copy is taken before any row is changed, so RestaurarDetalle can undo the
                ' loop when the total is zero or the insert returns 0.
                Dim detPrevio As DataTable = detEntrega.Copy()

                For i = 0 To cant
                    ' The priority currency is the one whose PRIORIDAD is 1. Each product's
                    ' currency is compared with it.
                    Dim monedaPrioridad As Long = sentFuncion.Validar_Tabla("CODMONEDA", "MONEDA", "PRIORIDAD", "1", Principal.EmpCodigo)
                    Dim monedaProducto As Long = sentFuncion.Validar_Tabla("CODMONEDA", "PRODUCTOS", "CODPRODUCTO", detEntrega.Rows(i).Item("CodProducto"), Principal.EmpCodigo)
                    ' A product already in the priority currency keeps its costs, because the
                    ' factor is 1.
                    If monedaPrioridad = monedaProducto Then
                        detAuxlicar = 1
                    Else

                        ' Otherwise the factor is FACTORVENTA from the newest COTIZACION row for
                        ' that currency dated on or before the sale date in TextBox5. Quotes in
                        ' the date are doubled, and "." is replaced with "," before the value is
                        ' stored as a Decimal.
                        detAuxlicar = Reemplazar(sentFuncion.Descripcion_Tabla("FACTORVENTA", "COTIZACION", "FECHAMOVIMIENTO = (select max(FECHAMOVIMIENTO) as maximo from COTIZACION where CODEMPRESA  = " & Principal.EmpCodigo & " and CODMONEDA = " & monedaProducto & " and FECHAMOVIMIENTO <= '" & Replace(TextBox5.Text, "'", "''") & "') and CODMONEDA", monedaProducto, Principal.EmpCodigo), ".", ",")
                    End If

                    detAuxlicarLocal = CDec(detEntrega.Rows(i).Item("CostoPromedio"))
                    detAuxlotes = CDec(detEntrega.Rows(i).Item("CostoUltimo"))
                    ' Both costs are multiplied by the factor and rounded to whole units with
                    ' Math.Round's default rounding to even. A cost of 1.23 at factor 7300 becomes
                    ' 8979, and 12.5 rounds to 12.
                    detAuxlicarLocal = Math.Round(detAuxlicarLocal * detAuxlicar, 0)
                    detAuxlotes = Math.Round(detAuxlotes * detAuxlicar, 0)

                    detEntrega.Rows(i).Item("CostoPromedio") = detAuxlicarLocal
                    detEntrega.Rows(i).Item("CostoUltimo") = detAuxlotes


                    EntregaAc = CDec(detEntrega.Rows(i).Item("CantidadEntregada"))
                    CantVentas = detEntregaDetVentas.Rows(i).Item("TotalEntrega")
                    Entregar = detEntrega.Rows(i).Item("CantidadAEntregar")

                    ' CantidadEntregada is overwritten with this delivery's quantity. Acumlado
                    ' adds these up so a delivery where every quantity is zero can be caught
                    ' below.
                    detEntrega.Rows(i).Item("CantidadEntregada") = Entregar
                    Acumlado = Acumlado + Entregar

                    Suc = CStr(detEntrega.Rows(i).Item("Sucursal"))
                    ' On entry Sucursal holds the branch number. It is replaced with CODSUCURSAL,
                    ' which is why GenerarTransferenciaInterna compares it with the code in
                    ' TextBox17.Tag.
                    detEntrega.Rows(i).Item("Sucursal") = sentFuncion.Descripcion_Tabla("CODSUCURSAL", "SUCURSAL", "NUMSUCURSAL", Suc, Principal.EmpCodigo)
                Next

                ' When the total to deliver is zero nothing is inserted. The costs, quantities and
                ' branch codes already rewritten in detEntrega are put back as they were.
                If Acumlado = 0 Then
                    RestaurarDetalle(detPrevio)
                    Mensaje("No indicó la cantidad entregada, Verifique!!")
                Else
                    'Puede ser contado,credito,factura contado,factura credito
                    '----------------------------------
                    Dim CodComp As Long
                    Dim ag As Long
                    ' The document type code comes from TextBox35 and is passed to insertarventa.
                    CodComp = sentFuncion.Validar_Tabla("CODCOMPROBANTE", "TIPOCOMPROBANTE", "NUMTIPOCOMPRO", TextBox35.Text, Principal.EmpCodigo)

                    traerdatosempresa()
                    ' The insert runs only while the button caption is "&Grabar". The caption is
                    ' blanked after a successful save, so the same data is not inserted twice
                    ' while it stays blank.
                    If cmdGrabar.Text = "&Grabar" Then

                        ' insertarventa returns the new CODREMISION (the note and its lines in REMISION), and 0 means nothing was saved.
                        ag = Me.sentEntregaMercaderia.insertarventa(CLng(TextBox1.Text), Principal.EmpCodigo, Principal.SucCodigo, CInt(TextBox29.Tag), Principal.UsuCodigo, CLng(Val(TextBox2.Tag)), TextBox30.Text, detEntrega, Principal.IpMaquina2, Nuevo, TextBox29.Text, TextBox31.Text, CLng(Val(TextBox32.Tag)), CLng(Val(TextBox33.Tag)), RTrim(TextBox6.Text), CodComp, TextBox38.Tag, TextBox39.Text, TextBox40.Text, TextBox41.Text, TextBox42.Text, Principal.SucursalTimbrado, Principal.PuntoExpedicion, nrotimb, Principal.IpMaquina)


                        ' A result of 0 puts the rows back as they were before conversion, so the
                        ' user can retry with the original values.
                        If ag = 0 Then
                            RestaurarDetalle(detPrevio)
                            Mensaje("El registro no se ha grabado, vuelva a intentarlo")
                            Exit Sub
                        Else
                            ' Setting CargarDatos makes the next VerificarDatos reload dsRecorrer
                            ' so the new record appears in navigation.
                            CargarDatos = True
                            ' CODIGO receives the sale code linked to the new remission, matched
                            ' by company, CODREMISION and delivery date. ISNULL turns a missing
                            ' sale code into 0.
                            CODIGO = CInt(sentFuncion.ExecuteScalar("SELECT ISNULL(CODVENTA,0) FROM REMISION where CODEMPRESA= " & Principal.EmpCodigo & " AND   CODREMISION = " & ag & " AND CAST(FECHAENTREGA AS DATE)='" & Replace(TextBox30.Text.Trim, "'", "''") & "' /*AND CODCOMPROBANTE = " & TextBox35.Tag & "*/  "))
                            ' numero is the printable remission number. It is looked up back to
                            ' CODREMISION when the electronic document is sent.
                            numero = sentFuncion.Descripcion_Tabla("NUMREMISION", "REMISION", "CODREMISION", ag, Principal.EmpCodigo)
                            EnviarComprobanteElectronico(sentFuncion.Validar_Tabla("CODREMISION", "REMISION", "NUMREMISION", numero, Principal.EmpCodigo), CShort(TextBox17.Tag))

                            '-----------------------------------------------------------------------------------------------------------------
                            If Not numero = "" Then
                                ' The number is shown in TextBox29 and in a one-button dialog. The
                                ' dialog's second label is turned on only for this message.
                                TextBox29.Text = numero
                                Dim ventana As New frmMensaje
                                ventana.cmdNo.Visible = False
                                ' With the No button hidden, the Ok button is moved to (144, 104)
                                ' in its place.
                                ventana.cmdSi.Location = New System.Drawing.Point(144, 104)
                                ventana.lblmensaje2.Visible = True
                                ventana.lblmensaje2.Text = "NOTA DE REMISION N°: " & numero
                                ventana.cmdSi.Text = "Ok"

                                ventana.ShowDialog()
                                If ventana.DialogResult = Windows.Forms.DialogResult.Yes Then
                                    ventana.Dispose()
                                    ventana.cmdSi.Text = "Si"
                                End If
                                ventana.lblmensaje2.Visible = False
                                ventana.Dispose()
                            Else

                                Mensaje("Registro grabado correctamente")
                            End If
                            '------------------------------------------------------------------------------------------------------------------

                            Me.cmdGrabar.Text = ""
                            Thread.Sleep(1000)
                            ' The printout happens before the transfer step, so any transfer
                            ' prompts appear after the remission has been printed.
                            ImprimirComprobante2()
                            GenerarTransferenciaInterna()
                            ' The remission header fields are emptied and hidden, ready for the
                            ' next delivery.
                            TextBox29.Text = ""
                            TextBox30.Text = ""
                            TextBox31.Text = ""
                            TextBox32.Text = ""
                            TextBox33.Text = ""

                            Label53.Text = ""
                            Label54.Text = ""
                            Label48.Visible = False
                            Label49.Visible = False
                            Label50.Visible = False
                            Label51.Visible = False
                            Label52.Visible = False
                            TextBox29.Visible = False
                            TextBox30.Visible = False
                            TextBox31.Visible = False
                            TextBox32.Visible = False
                            TextBox33.Visible = False


                        End If
                    End If
                    ' This block runs after a save and also when the caption is not "&Grabar". It
                    ' restores the buttons, locks document type and number, and runs EntregaTotal.
                    HabilitarBotones()
                    TextBox3.ReadOnly = True
                    TextBox4.ReadOnly = True
                    EntregaTotal()
                    TextBox3.Focus()

                    ' The validation handler is called with Nothing as sender and event args, so
                    ' it must not rely on either.
                    TextBox30_Validated(Nothing, Nothing)


                End If
            End If
        End If

    End Sub
    ''' <summary>
    ''' Row k of the snapshot is copied back into row k of detEntrega. This assumes no rows were
    ''' added or removed since the copy, and that detEntrega has at least as many rows.
    ''' </summary>
    Private Sub RestaurarDetalle(ByVal previo As DataTable)
        For k As Integer = 0 To previo.Rows.Count - 1
            detEntrega.Rows(k).ItemArray = previo.Rows(k).ItemArray
        Next
    End Sub
    ''' <summary>
    ''' The document is sent only in electronic mode and when the type's ELECTRONICO column is "1".
    ''' In asynchronous mode it is queued in a one-column table keyed CODENTREGA; otherwise it is
    ''' processed at once.
    ''' </summary>
    Private Sub EnviarComprobanteElectronico(CodRemision As Long, CodSucursal As Short)
        If Principal.PCElectronico Then
            Dim codComp As Integer = CInt(sentFuncion.Descripcion_Tabla("CODCOMPROBANTE", "TIPOCOMPROBANTE", "NUMTIPOCOMPRO", TextBox35.Text, Principal.EmpCodigo))
            Dim Elec As String = sentFuncion.Descripcion_Tabla("ELECTRONICO", "TIPOCOMPROBANTE", "CODCOMPROBANTE", codComp, Principal.EmpCodigo)
            If Elec = "1" Then
                Dim fe As FacturacionElectronica.IDocumentoElectronico = New FacturacionElectronica.NotaRemisionDE(Principal.EmpCodigo)
                If FacturacionElectronica.Configuracion.config.Asincrono = 1 Then
                    Dim dt As DataTable = FnFE.FuncionFE.makeDataTable("CODENTREGA")
                    dt.Rows.Add(CodRemision)
                    ' The stamp number is the first three characters of the trimmed invoice
                    ' number, so that text needs at least three characters.
                    Dim nroTimb As String = TextBox4.Text.Trim.Substring(0, 3)
                    fe.ProcesarDocumentoElectronicoAsincrono(dt, nroTimb, codComp, FacturacionElectronica.Ws.TipoProcesado.REMISION, True)
                Else
                    fe.ProcesarDocumentoElectronicoSincrono(CodRemision, True)
                End If
            End If
        End If
    End Sub
    ''' <summary>
    ''' Runs only for the first row whose branch code differs from the sale's branch in
    ''' TextBox17.Tag. The inner loop then asks for a transfer number at each differing row until
    ''' one insert succeeds. The outer Exit For stops any second pass.
    ''' </summary>
    Private Sub GenerarTransferenciaInterna()
        Dim nroTransferencia As String = ""
        For i = 0 To detEntrega.Rows.Count - 1
            If detEntrega.Rows(i)("Sucursal") <> TextBox17.Tag Then
                For j = 0 To detEntrega.Rows.Count - 1
                    ' This test uses Val(TextBox17.Tag), while the outer test compares the Tag
                    ' object directly.
                    If detEntrega.Rows(j)("Sucursal") <> Val(TextBox17.Tag) Then
                        nroTransferencia = InputBox("Ingrese el número de Transferencia", "Transferencia Automática")
                        Dim bandera As Boolean = True
                        ' Asks again while the number already exists as a type-72 transfer for the
                        ' line's branch, or while it is empty. InputBox returns an empty string on
                        ' Cancel, so cancelling also brings the prompt back.
                        While (bandera)
                            If sentFuncion.Validar_Tabla("CODTRANSFERENCIA", "TRANFERENCIA", "CODCOMPROBANTE = 72 and CODSUCURSAL = " & detEntrega.Rows(j)("Sucursal") & " and NUMTRANSFERENCIA", nroTransferencia, Principal.EmpCodigo) > 0 Then
                                nroTransferencia = InputBox("Ingrese un número de transferencia nuevo", "Número de Transferencia EXISTENTE")
                                bandera = True
                            Else
                                bandera = False
                            End If
                            If nroTransferencia = "" Then
                                nroTransferencia = InputBox("Ingrese el número de Transferencia.", "Falta el Número de Transferencia")
                                bandera = True
                            End If

                        End While
                        ' codTransferencia is a form-level field. ImpTransferenciaAuto reads it
                        ' when building the report, so it is reset before each insert.
                        codTransferencia = 0
                        ' The whole detEntrega table is passed, together with the line's branch,
                        ' the sale's branch, the currency values of both currency boxes and the
                        ' remission number.
                        codTransferencia = Me.sentEntregaMercaderia.insertarTransferencia(1, 7, Principal.UsuCodigo, Principal.EmpCodigo, detEntrega.Rows(j)("Sucursal"), TextBox17.Tag, 72, nroTransferencia,
                                                                                           TxtMoneda1.TxtMonedaBase, TxtMoneda2.TxtMonedaBase, detEntrega, TextBox29.Text, TextBox1.Text, Principal.IpMaquina, Principal.SucCodigo)
                        ' A failed insert moves on to the next differing row, which asks for a
                        ' number again.
                        If codTransferencia = 0 Then
                            MessageBox.Show("No se generó Transferencia alguna")
                        Else
                            MessageBox.Show("Se ha generado una transferencia interna." & vbNewLine & "Nº: " & nroTransferencia)
                            ImprimirTransferencia(nroTransferencia)
                            Exit For
                        End If
                    End If
                Next
                Exit For
            End If
        Next
    End Sub
    ''' <summary>
    ''' Printing happens only after a Yes. The printer comes from the last row that sentdetpc.Ultimo
    ''' returns for type 72 on this machine.
    ''' </summary>
    Private Sub ImprimirTransferencia(nroTransferencia As String)
        Dim vent As New frmMensaje
        vent.lblMensaje.Text = "Desea imprimir el Comprobante de Transferencia Nº: " & nroTransferencia
        vent.ShowDialog()
        If vent.DialogResult = System.Windows.Forms.DialogResult.Yes Then
            'Seleccion automática de impresora.
            Principal.nomImpresora = ""
            If Principal.nomImpresora = "" Then
                Try
                    dr = sentdetpc.Ultimo(72, Principal.IpMaquina, Principal.EmpCodigo, Principal.SucCodigo)
                    Try
                        ' If several rows come back, the last row's printer wins. The reader is
                        ' closed in Finally even if Read throws.
                        While dr.Read()
                            Principal.nomImpresora = CStr(dr("impresora"))
                        End While
                    Finally
                        dr.Close()
                    End Try
                Catch ex As Exception
                    ' A lookup error is shown and the method leaves, disposing the dialog first
                    ' because the final Dispose is skipped.
                    Mensaje(ex.Message)
                    vent.Dispose()
                    Exit Sub
                End Try
            End If


            ' An empty name here means the lookup returned no rows, so nothing is printed.
            If Principal.nomImpresora = "" Then
                Mensaje("No ha seleccionado una impresora")
                vent.Dispose()
                Exit Sub
            Else
                PrintReport(Principal.nomImpresora)
            End If
        End If
        vent.Dispose()
    End Sub
    ''' <summary>
    ''' Prints one copy of the automatic-transfer report with all four margins set to 350. Its data
    ''' depends on codTransferencia having been set by GenerarTransferenciaInterna.
    ''' </summary>
    Private Sub PrintReport(printerName As String)
        Dim report As New stock.ImpTransferenciaAuto 'Nombre del nuevo informe
        Dim ConfPag As CrystalDecisions.Shared.PageMargins
        ConfPag = report.PrintOptions.PageMargins
        ConfPag.bottomMargin = 350
        ConfPag.leftMargin = 350
        ConfPag.rightMargin = 350
        ConfPag.topMargin = 350
        report.PrintOptions.ApplyPageMargins(ConfPag)
        report.SetDataSource(ImpTransferenciaAuto())
        report.PrintOptions.PrinterName = printerName
        report.PrintToPrinter(1, False, 0, 0)
    End Sub
    ''' <summary>
    ''' Builds the report dataset from the schema file DsBalance.xsd found next to the application.
    ''' If the path ends in bin, that folder is stepped out of: "C:\App\bin" becomes "C:\App", then
    ''' "\DsBalance.xsd" is added.
    ''' </summary>
    Function ImpTransferenciaAuto() As DataSet
        Dim aux As String
        Dim sis As New Funcion.Sistema
        Dim inf As New SentInformes.Informes
        Dim veri As New VerInformes

        aux = sis.AppPath
        Try
            ' With Option Compare Text, "BIN" or "Bin" also match. A path shorter than three
            ' characters throws, and the Try has no Catch to stop it.
            Dim TieneBin As String = aux.Substring(aux.Length - 3, 3)
            If TieneBin = "bin" Then
                aux = aux.Substring(0, aux.Length - 4)
            End If
        Finally
        End Try

        aux = aux + "\DsBalance.xsd"
        ImpTransferenciaAuto = inf.ImpTransferenciaAuto(aux, Principal.EmpCodigo, Principal.EmpDescripcion, Principal.SucCodigo, Principal.SucDescripcion, codTransferencia)
    End Function
    ''' <summary>
    ''' Empties the detail and hides every header and electronic-data field. Setting CargarDatos
    ''' with EstadoDetalle = 1 before VerificarDatos forces a fresh load of the navigation dataset.
    ''' </summary>
    Private Sub Cancelar()

        detEntrega.Clear()
        limpiar()
        limpiarDetalle()
        HabilitarBotones()
        TextBox3.ReadOnly = True
        TextBox4.ReadOnly = True

        TextBox29.Text = ""
        TextBox30.Text = ""
        TextBox31.Text = ""
        TextBox32.Text = ""
        TextBox33.Text = ""
        TextBox37.Text = ""

        Label53.Text = ""
        Label54.Text = ""
        Label59.Text = ""
        Label48.Visible = False
        Label49.Visible = False
        Label50.Visible = False
        Label51.Visible = False
        Label52.Visible = False
        Label56.Visible = False
        Label57.Visible = False
        Label59.Visible = False
        Label60.Visible = False
        Label61.Visible = False
        Label62.Visible = False
        TextBox35.Visible = False
        TextBox29.Visible = False
        TextBox30.Visible = False
        TextBox31.Visible = False
        TextBox32.Visible = False
        TextBox33.Visible = False
        TextBox37.Visible = False
        TextBox38.Visible = False

        Label64.Visible = False
        Label65.Visible = False
        Label66.Visible = False
        Label67.Visible = False


        TextBox39.Visible = False
        TextBox40.Visible = False
        TextBox41.Visible = False
        TextBox42.Visible = False
        CargarDatos = True
        EstadoDetalle = 1
        VerificarDatos()


    End Sub
    ''' <summary>
    ''' Works only while RadioButton1 is checked, after a Yes. If the sale has preparation orders,
    ''' the same dialog asks a second time whether to remove them too.
    ''' </summary>
    Private Sub Eliminar()
        limpiarDetalle()
        limpiarDetalleEnt()
        GroupBox3.Visible = True
        If RadioButton1.Checked = True Then
            Dim ventana As New frmMensaje
            ventana.lblMensaje.Text = "Desea eliminar las entregas de este comprobante,se borrará todo el historial"
            ventana.ShowDialog()

            If ventana.DialogResult = Windows.Forms.DialogResult.Yes Then
                Dim orden As String = ""

                'Buscar si la entrega de mercaderia tiene orden de preparacion
                orden = Me.sentEntregaMercaderia.drOrdenPreparacion(CLng(Val(TextBox4.Tag)))

                If orden <> "" Then
                    ventana.lblMensaje.Text = "Desea eliminar las ordenes," & vbNewLine & orden & " ," & vbNewLine & "asociadas de este comprobante,se borrará todo el historial"
                    ventana.ShowDialog()

                    If ventana.DialogResult = Windows.Forms.DialogResult.Yes Then

                        ' Passing 1 as the fifth argument is the only difference from the other
                        ' two calls, and it is used only when the user also said Yes to the
                        ' orders. On success every branch clears the form, reloads navigation and
                        ' reloads the detail.
                        If Me.sentEntregaMercaderia.Eliminar(CStr(Val(TextBox4.Tag)), CStr(0), 1, Principal.EmpCodigo, 1, Principal.UsuCodigo, 0, "", "") = True Then
                            Mensaje("Registro eliminado correctamente")
                            limpiar()

                            CargarDatos = True
                            VerificarDatos()
                            limpiarDetalle()
                            GroupBox3.Visible = False
                            Panel2.Visible = True
                            CargarDetalle()
                        Else
                            ' On failure the radio button is unchecked, so another call does
                            ' nothing until it is checked again.
                            RadioButton1.Checked = False
                            Mensaje("El registro no se ha eliminado")
                        End If
                    Else
                        ' Passes 0 instead of 1 as the fifth argument, because the user declined
                        ' to remove the orders.
                        If Me.sentEntregaMercaderia.Eliminar(CStr(Val(TextBox4.Tag)), CStr(0), 1, Principal.EmpCodigo, 0, Principal.UsuCodigo, 0, "", "") = True Then
                            Mensaje("Registro eliminado correctamente")
                            limpiar()

                            CargarDatos = True
                            VerificarDatos()
                            limpiarDetalle()
                            GroupBox3.Visible = False
                            Panel2.Visible = True
                            CargarDetalle()
                        Else
                            RadioButton1.Checked = False
                            Mensaje("El registro no se ha eliminado")
                        End If
                    End If


                Else
                    If Me.sentEntregaMercaderia.Eliminar(CStr(Val(TextBox4.Tag)), CStr(0), 1, Principal.EmpCodigo, 0, Principal.UsuCodigo, 0, "", "") = True Then
                        Mensaje("Registro eliminado correctamente")
                        limpiar()

                        CargarDatos = True
                        VerificarDatos()
                        limpiarDetalle()
                        GroupBox3.Visible = False
                        Panel2.Visible = True
                        CargarDetalle()
                    Else
                        RadioButton1.Checked = False
                        Mensaje("El registro no se ha eliminado")
                    End If
                End If
            End If


            ventana.Dispose()
        End If
    End Sub
    ''' <summary>
    ''' Each navigation method sets EstadoDetalle to 0, reloads if flagged, moves the position, and
    ''' then rebinds. Rebinding must come after the move so TextBox1 reads the new row's codventa.
    ''' </summary>
    Public Sub Primero()
        EstadoDetalle = 0
        VerificarDatos()
        Me.BindingContext(dsRecorrer, "Table").Position = 0
        AsignarDataBinds(dsRecorrer)
    End Sub
    Public Sub Siguiente()
        EstadoDetalle = 0
        VerificarDatos()
        Me.BindingContext(dsRecorrer, "Table").Position += 1
        AsignarDataBinds(dsRecorrer)
    End Sub
    Public Sub Anterior()
        EstadoDetalle = 0
        VerificarDatos()
        Me.BindingContext(dsRecorrer, "Table").Position -= 1
        AsignarDataBinds(dsRecorrer)
    End Sub
    Public Sub Ultimo()
        EstadoDetalle = 0
        VerificarDatos()
        ' The last position is Count - 1 of the same binding manager.
        Me.BindingContext(dsRecorrer, "Table").Position = Me.BindingContext(dsRecorrer, "Table").Count - 1
        AsignarDataBinds(dsRecorrer)
    End Sub
    ''' <summary>
    ''' Queries the database only when CargarDatos is True and then clears the flag, so plain
    ''' navigation reuses the loaded dataset.
    ''' </summary>
    Public Sub VerificarDatos()
        If CargarDatos Then
            dsRecorrer.Clear()
            dsRecorrer = Me.sentEntregaMercaderia.DsRecorrerCodigo(Principal.EmpCodigo)
            AsignarDataBinds(dsRecorrer)
            CargarDatos = False
        End If
    End Sub
    ''' <summary>
    ''' TextBox1 is bound first because its Text, the current codventa, decides which sale
    ''' DsRecorrerDescripcion loads into dsMoverVentas. The other header controls bind to that
    ''' second dataset. A blank TextBox1 gives Val = 0 and loads sale 0.
    ''' </summary>
    Private Sub AsignarDataBinds(ByVal dslocal As DataSet)
        LimpiarDatabinds()

        LimpiarDatabindsMoneda()
        TextBox1.DataBindings.Add(New System.Windows.Forms.Binding("Text", dslocal, "Table.codventa"))

        dsMoverVentas.Dispose()
        dsMoverVentas.Clear()
        dsMoverVentas = Me.sentEntregaMercaderia.DsRecorrerDescripcion(CLng(Val(TextBox1.Text.Trim)), Principal.EmpCodigo)
        TextBox2.DataBindings.Add(New System.Windows.Forms.Binding("Text", dsMoverVentas, "Table.NUMCLIENTE"))
        TextBox2.DataBindings.Add(New System.Windows.Forms.Binding("Tag", dsMoverVentas, "Table.CODCLIENTE"))

        Label19.DataBindings.Add(New System.Windows.Forms.Binding("Text", dsMoverVentas, "Table.CLIENTE"))
        TextBox3.DataBindings.Add(New System.Windows.Forms.Binding("Text", dsMoverVentas, "Table.NUMTIPOCOMPRO"))
        TextBox3.DataBindings.Add(New System.Windows.Forms.Binding("Tag", dsMoverVentas, "Table.CODCOMPROBANTE"))
        Label20.DataBindings.Add(New System.Windows.Forms.Binding("Text", dsMoverVentas, "Table.DESCOMPROBANTE"))
        TextBox4.DataBindings.Add(New System.Windows.Forms.Binding("Text", dsMoverVentas, "Table.NUMVENTA"))
        TextBox5.DataBindings.Add(New System.Windows.Forms.Binding("Text", dsMoverVentas, "Table.FECHAVENTA"))
        TextBox6.DataBindings.Add(New System.Windows.Forms.Binding("Text", dsMoverVentas, "Table.DIRECCION"))
        TextBox4.DataBindings.Add(New System.Windows.Forms.Binding("Tag", dsMoverVentas, "Table.CODVENTA"))
        ' DecimalMoneda is called after the sale dataset is loaded and bound, and before the
        ' seller and branch bindings.
        DecimalMoneda()
        TextBox7.DataBindings.Add(New System.Windows.Forms.Binding("Tag", dsMoverVentas, "Table.CODVENDEDOR"))
        TextBox7.DataBindings.Add(New System.Windows.Forms.Binding("Text", dsMoverVentas, "Table.NUMVENDEDOR"))
        Label29.DataBindings.Add(New System.Windows.Forms.Binding("Text", dsMoverVentas, "Table.DESVENDEDOR"))
        TextBox17.DataBindings.Add(New System.Windows.Forms.Binding("Text", dsMoverVentas, "Table.NUMSUCURSAL"))
        TextBox17.DataBindings.Add(New System.Windows.Forms.Binding("Tag", dsMoverVentas, "Table.CODSUCURSAL"))
        Label31.DataBindings.Add(New System.Windows.Forms.Binding("Text", dsMoverVentas, "Table.DESSUCURSAL"))
        LimpiarDatabinds()
        ' The detail grid is loaded last, after every header binding points at the current sale.
        CargarDetalle()

    End Sub
End Class
End Namespace

' Runs the whole life of one sale on this form. Nuevo resets the fields and rebuilds the detail
' and instalment tables. Modificar, Anular and Eliminar each refuse a sale that already has rows
' in FACTURAAFECTADA. Grabar checks the header, builds credit instalments when none were typed,
' and then inserts or updates through sentVentas depending on the save button's caption. It then
' prints and calls Nuevo again. Primero, Siguiente, Anterior and Ultimo move over dsRecorrer,
' which VerificarDatos reloads only while CargarDatos is set, as it is after a void or a delete.
Namespace stock
Partial Public Class Ventas
    Inherits System.Windows.Forms.Form


    Private Sub Nuevo()
        ' The visible box gets the branch number looked up from SucCodigo, while Tag keeps the
        ' code itself; Anular, Eliminar and both save calls pass TextBox17.Tag.
        TextBox17.Text = sentFuncion.Validar_Tabla("NUMSUCURSAL", "SUCURSAL", "CODSUCURSAL", SucCodigo, EmpCodigo)
        TextBox17.Tag = SucCodigo
        Label31.Text = SucDescripcion
        ' The voucher type defaults to "CRE". Its code goes to Tag and its description to the
        ' label, and Grabar sends TextBox3.Tag as the type.
        TextBox3.Text = "CRE"
        TextBox3.Tag = sentFuncion.Validar_Tabla("CODCOMPROBANTE", "TIPOCOMPROBANTE", "NUMTIPOCOMPRO", TextBox3.Text, EmpCodigo)
        Label20.Text = sentFuncion.Descripcion_Tabla("DESCOMPROBANTE", "TIPOCOMPROBANTE", "NUMTIPOCOMPRO", TextBox3.Text, EmpCodigo)
        ' The carrier defaults to number 15. Grabar refuses to save when both TextBox18.Tag and
        ' TextBox19.Tag are 0, and a carrier with a nonzero Tag must have a non-blank RUC.
        TextBox18.Text = "15"
        TextBox18.Tag = sentFuncion.Validar_Tabla("CODPROVEEDOR", "PROVEEDOR", "NUMPROVEEDOR", TextBox18.Text, EmpCodigo)
        Label34.Text = sentFuncion.Descripcion_Tabla("APELLIDO", "PROVEEDOR", "NUMPROVEEDOR", TextBox18.Text, EmpCodigo)
        CargarVentasConfig()
        ' A ModificaPrecio of 0 locks the price box, and any other value unlocks it.
        If ModificaPrecio = 0 Then
            TxtMoneda4.ReadOnly = True
        Else
            TxtMoneda4.ReadOnly = False
        End If
        ' The date is filled only when empty, so a date kept from the previous sale survives into
        ' the next one.
        If TextBox5.Text = "" Then TextBox5.Text = funFecha()
        limpiarDetalle()
        TextBox2.Focus()
        ' The detail table and its grid style are rebuilt before the grid is rebound to a fresh
        ' DataSet, and the instalment side repeats the same three steps below.
        MakeTable()
        MakeDataStyle()
        'creamos un objeto dataset al cual le daremos estructura en el siguiente paso 
        myDataSet = New DataSet("detVentas")
        'enlazamos el grid con el indice de las tablas del dataset  variable 
        dgDetalle.DataSource = myDataSet.tables("detVentas")
        MakeTableFpago()
        MakeDataStyleCobranza()
        myDataSet2 = New DataSet("detcobranza")
        DgCuotas.DataSource = myDataSet2.tables("detcobranza")
        ' The default VAT is applied only when the global CALCIVA flag is 1.
        If Principal.CALCIVA = 1 Then
            IvaPredeterminado()
        End If
        ' The discount starts at 0 and can be edited only when CALCDESC is 1.
        TxtMoneda17.Text = 0
        If Principal.CALCDESC = 1 Then
            TxtMoneda17.ReadOnly = False
        Else
            TxtMoneda17.ReadOnly = True
        End If
        ' Old bindings are removed first, so the discount box no longer follows a record bound
        ' earlier.
        TxtMoneda17.DataBindings.Clear()
        'De esta manera se puede bindear un TextBoxMoneda con un tipo Primitivo
        'es propio de la clase TextBoxMoneda 
        TxtMoneda17.TextoSQL(TxtMoneda17.Text)
        ' The default currency is set only when none is shown, so a currency chosen for the
        ' previous sale is kept.
        If TextBox6.Text = "" Then MonedaPredeterminada()
        txtFocus.Text = "agregarNuevoDetalle()"
        textfocus2.Text = "agregarcuotas()"
        TextBox2.Text = "" : TextBox4.Text = "" : TxtMoneda7.Text = "" : TxtMoneda8.Text = "" : TxtMoneda9.Text = "" : TxtMoneda10.Text = "" : TxtMoneda11.Text = "" : TxtMoneda12.Text = ""
        ' Estado goes back to 0 because Grabar can raise it to 9 on a credit-limit warning, and
        ' that value would otherwise reach the next save.
        TxtMoneda26.Text = "" : TextBox19.Text = "" : TextBox20.Text = "" : TextBox21.Text = "" : TextBox8.Text = 0 : Estado = 0
        TextBox11.Text = 1
        ' Grabar treats TextBox13 = 1 as a credit sale, so a new sale starts as credit.
        TextBox13.Text = 1
        Label19.Text = "" : Label21.Text = "" : DeshabilitarBotones()
        txtNumSucursal_Validated(txtNumSucursal, EventArgs.Empty) ' the branch's parent number that the sale's number begins with
        TextBox3_Validated(TextBox3, EventArgs.Empty) ' the type's sequence (codcompro) and next number, as leaving its box gives them
        ' This caption is the mode flag that Grabar reads; "&Grabar" makes the next save an
        ' insert.
        Me.cmdGrabar.Text = "&Grabar" : CheckBox1.Enabled = False : GroupBox7.Enabled = True
        decimalmoneda()

    End Sub

    Private Sub Modificar()
        Dim codigo As Long
        codigo = Me.TextBox1.Text
        ' Maximo over FACTURAAFECTADA filtered by this sale code returns a value above 0 once any
        ' payment has been applied; Anular and Eliminar use the same guard.
        If sentFuncion.Maximo("CODVENTA", "FACTURAAFECTADA WHERE CODVENTA = " & codigo & " ") > 0 Then
            Mensaje("Esta venta no se puede modificar porque ya tiene cobros aplicados")
            Exit Sub
        End If
        Dim dlgRes As New frmMensaje
        dlgRes.lblMensaje.Text = "Desea modificar el Comprobante"
        dlgRes.ShowDialog()
        ' Yes only switches the form to edit mode, with the parent codes of the loaded lines that a
        ' new line is checked against; the change is saved later by Grabar.
        If dlgRes.DialogResult = System.Windows.Forms.DialogResult.Yes Then
            ' Only after Yes are the buttons disabled and the caption switched, so No leaves the
            ' form in browse mode.
            DeshabilitarBotones()
            Me.cmdGrabar.Text = "&GrabarMod."
            RecargarCantidadMadre()
        End If
        ' The dialog is disposed only after its DialogResult has been read.
        dlgRes.Dispose()
    End Sub

    Private Sub Anular()
        ' With no sale loaded there is nothing to void, so the method returns before any lookup.
        If TextBox1.Text.Length = 0 Then
            Exit Sub
        End If
        Dim dlgRes As frmMensaje
        Dim codigo As Long
        codigo = Me.TextBox1.Text
        If sentFuncion.Maximo("CODVENTA", "FACTURAAFECTADA WHERE CODVENTA = " & codigo & " ") > 0 Then
            Mensaje("Esta venta no se puede anular porque ya tiene cobros aplicados")
            Exit Sub
        End If
        ' An ESTADO of 1 on the stored sale marks it as already voided.
        If sentFuncion.Validar_Tabla("ESTADO", "VENTAS", "CODVENTA", TextBox1.Text, EmpCodigo) = 1 Then
            Mensaje("Esta venta ya está anulada")
            Exit Sub
        End If
        dlgRes = New frmMensaje
        dlgRes.lblMensaje.Text = "Desea anular el Comprobante"
        dlgRes.ShowDialog()
        If dlgRes.DialogResult = System.Windows.Forms.DialogResult.Yes Then

            ' The sale code, the branch code and both detail tables go to anular, which reports
            ' success as a Boolean.
            If sentVentas.anular(TextBox1.Text, TextBox17.Tag, detVentas, detcobranza) Then
                Mensaje("Comprobante anulado correctamente")
                ' Setting CargarDatos makes the next navigation call reload dsRecorrer through
                ' VerificarDatos, so the voided sale is shown with its new state.
                CargarDatos = True
                ' The form is cleared and an empty detail grid is rebuilt, the same sequence
                ' Eliminar uses.
                limpiar() : limpiarDetalle() : Me.cmdNuevo.Select() : MakeTable()
                MakeDataStyle() : myDataSet = New DataSet("detVentas") : dgDetalle.DataSource = myDataSet.tables("detVentas")
            Else
                Mensaje("El registro no se ha anulado")

            End If
        End If
        dlgRes.Dispose()
    End Sub

    Private Sub Grabar()
        Dim sLinea(999999) As String
        ' Each check shows a message, focuses the offending field and returns before anything is
        ' written. A Tag of 0 means the lookup for that field found nothing.
        If TextBox2.Tag = 0 Then
            Mensaje("No ha seleccionado un Cliente")
            TextBox2.Focus()
            Exit Sub
        End If
        If TextBox6.Tag = 0 Then
            Mensaje("No ha seleccionado una moneda para este Comprobante")
            TextBox6.Focus()
            Exit Sub
        End If
        If TxtMoneda1.Text = "" Then
            Mensaje("No ha cargado una Cotización1") : TxtMoneda1.Focus() : Exit Sub
        End If
        If TxtMoneda2.Text = "" Then
            Mensaje("No ha cargado una Cotización2") : TxtMoneda2.Focus() : Exit Sub
        End If
        ' The sale needs at least a carrier or a driver.
        If TextBox18.Tag = 0 And TextBox19.Tag = 0 Then
            Mensaje("No ha seleccionado el Transportista o el Chofer correspondiente")
            TextBox18.Focus() : Exit Sub
        End If
        If TextBox18.Tag > 0 Then
            ' RTRIM makes a RUC made only of spaces count as missing.
            If sentFuncion.Descripcion_Tabla("RTRIM(RUC)", "PROVEEDOR", "NUMPROVEEDOR", TextBox18.Text, EmpCodigo) = "" Then
                Mensaje("Este Transportista no tiene su RUC correspondiente")
                Exit Sub
            End If
        End If
        ' Choosing a driver also requires the vehicle's brand and plate, checked in TextBox20 and
        ' TextBox21.
        If TextBox19.Tag > 0 Then
            If TextBox20.Text.Length = 0 Then
                Mensaje("No ha definido la marca del vehiculo correspondiente")
                TextBox19.Focus() : Exit Sub
            End If
            If TextBox21.Text.Length = 0 Then
                Mensaje("No ha definido la chapa del vehiculo correspondiente")
                TextBox19.Focus() : Exit Sub
            End If
        End If
        Dim r As Integer
        r = detVentas.Rows.Count
        If r = 0 Then
            Mensaje("El comprobante número " & TextBox4.Text & " no contiene lineas de Detalle ")
            Exit Sub
        End If
        If Not RadioButton1.Checked Then
            If Not RadioButton2.Checked Then
                Mensaje("Ingrese la forma de pago del Comprobante")
                RadioButton1.Focus()
                Exit Sub
            End If
        End If
        ' Credit sale: instalments come either from the grid or, when the grid is empty, from
        ' GeneraCuotas.
        If Me.TextBox13.Text = 1 Then ' (es al crédito)
            If (detcobranza.Rows.Count = 0) Then
                If ControlLimite = 1 Then
                    Dim sumsaldocliente, precioCoti, TotalImporte As Decimal
                    sumsaldocliente = 0 : precioCoti = 0 : TotalImporte = 0
                    precioCoti = TxtMoneda1.Text
                    TotalImporte = TxtMoneda12.Text
                    ' Example: with totalsaldo 1,000,000, total 100 and rate 7,000, the sum is
                    ' 1,700,000. Against a LimiteCredito of 1,500,000 the user is warned and
                    ' Estado becomes 9, but the save still goes ahead.
                    sumsaldocliente = totalsaldo + (TotalImporte * precioCoti)
                    If sumsaldocliente > LimiteCredito Then
                        Dim Mens As String
                        Mens = "Este cliente supera su límite de crédito definido!!"
                        MessageBox.Show(Mens)
                        Estado = 9
                    End If
                End If
                ' PrimerVencimiento sets the first due date in TextBox22 and the instalment count.
                ' If no valid date results, only a message is shown, and the sale is saved without
                ' generated instalments.
                PrimerVencimiento()
                If IsDate(TextBox22.Text) Then
                    ' The due date is passed through CDate and back to text so GeneraCuotas reads
                    ' a normalized date.
                    TextBox22.Text = CDate(TextBox22.Text)
                    GeneraCuotas()
                Else
                    Mensaje("Configurar en ventas el Vencimiento de facturas")
                End If
            Else
                ' Instalments typed by hand must add up (TxtMoneda14) to exactly the voucher total
                ' (TxtMoneda12). Otherwise CargarFormaPago is set to 3 and the save stops.
                MakeTotalesCobranza2()
                If CType(TxtMoneda14.Text, Decimal) <> CType(TxtMoneda12.Text, Decimal) Then
                    Mensaje("El importe total del Crédito debe coincidir con el importe total del Comprobante")
                    CargarFormaPago = 3 : RadioButton2.Focus() : Exit Sub
                End If
            End If
        Else
            ' For a non-credit sale the instalment table and its grid are rebuilt as Nuevo does,
            ' before detcobranza is passed to the save.
            MakeTableFpago()
            MakeDataStyleCobranza()
            myDataSet2 = New DataSet("detcobranza")
            DgCuotas.DataSource = myDataSet2.tables("detcobranza")
        End If
        Dim correlat As Integer
        correlat = 0
        If correlat <> 0 Then
            Exit Sub
        End If
        ' TextoText is run on every money box with its own text before TxtMonedaBase and Tag are
        ' read from them in the save call below.
        TxtMoneda1.TextoText(TxtMoneda1.Text)
        TxtMoneda2.TextoText(TxtMoneda2.Text)
        TxtMoneda3.TextoText(TxtMoneda3.Text) : TxtMoneda4.TextoText(TxtMoneda4.Text)
        TxtMoneda5.TextoText(TxtMoneda5.Text) : TxtMoneda6.TextoText(TxtMoneda6.Text) : TxtMoneda7.TextoText(TxtMoneda7.Text)
        TxtMoneda8.TextoText(TxtMoneda8.Text) : TxtMoneda9.TextoText(TxtMoneda9.Text) : TxtMoneda10.TextoText(TxtMoneda10.Text) : TxtMoneda11.TextoText(TxtMoneda11.Text)
        TxtMoneda12.TextoText(TxtMoneda12.Text) : TxtMoneda13.TextoText(TxtMoneda13.Text) : TxtMoneda14.TextoText(TxtMoneda14.Text)
        TxtMoneda17.TextoText(TxtMoneda17.Text)
        ' The button caption doubles as the mode: Nuevo sets "&Grabar" and Modificar sets
        ' "&GrabarMod.". "&Grabar" inserts here; "&GrabarMod." changes the sale shown.
        If Me.cmdGrabar.Text = "&GrabarMod." Then
            ' A False result stops here and skips printing and Nuevo, so the user keeps the typed
            ' data and can retry.
            If Not sentVentas.Modificar(TextBox1.Text, 1, TextBox6.Tag, UsuCodigo, EmpCodigo, TextBox17.Tag, TextBox2.Tag, TextBox3.Tag, TextBox4.Text, TextBox5.Text, TxtMoneda1.TxtMonedaBase,
            TxtMoneda2.TxtMonedaBase, TxtMoneda7.TxtMonedaBase, TxtMoneda8.Tag, TxtMoneda11.Tag, TxtMoneda10.TxtMonedaBase, TxtMoneda17.TxtMonedaBase, TextBox7.Tag, Estado, TextBox11.Text, detVentas,
            detcobranza, Me.TextBox13.Text, Principal.IpMaquina, TextBox18.Tag, TextBox19.Tag, TextBox20.Text, TextBox21.Text, tipoprecio, Principal.SucCodigo, codcompro) Then
                Mensaje("El registro no se ha modificado, vuelva a intentarlo")
                Exit Sub
            End If
            Mensaje("Registro modificado correctamente")
        ElseIf Me.cmdGrabar.Text = "&Grabar" Then
            ' insertar returns the new sale code, and 0 means nothing was stored.
            TextBox1.Text = sentVentas.insertar(1, TextBox6.Tag, UsuCodigo, EmpCodigo, TextBox17.Tag, TextBox2.Tag, TextBox3.Tag, TextBox4.Text, TextBox5.Text, TxtMoneda1.TxtMonedaBase,
            TxtMoneda2.TxtMonedaBase, TxtMoneda7.TxtMonedaBase, TxtMoneda8.Tag, TxtMoneda11.Tag, TxtMoneda10.TxtMonedaBase, TxtMoneda17.TxtMonedaBase, TextBox7.Tag, Estado, TextBox11.Text, detVentas,
            detcobranza, Me.TextBox13.Text, Principal.IpMaquina, TextBox18.Tag, TextBox19.Tag, TextBox20.Text, TextBox21.Text, tipoprecio, Principal.SucCodigo, codcompro)
            If TextBox1.Text = 0 Then
                Mensaje("El registro no se ha grabado, vuelva a intentarlo")
                Exit Sub
            Else
                ' The number stored for the sale is read back. When it differs from the one shown,
                ' the box is updated and the user is told the real number.
                numero = sentFuncion.Descripcion_Tabla("NUMVENTA", "VENTAS", "CODVENTA", TextBox1.Text, EmpCodigo)
                If numero <> TextBox4.Text Then
                    TextBox4.Text = numero
                    Mensaje("Registro grabado con Numero de Comprobante: " & numero)
                Else
                    Mensaje("Registro grabado correctamente")
                End If
            End If
        End If
        Dim i As Integer
        i = 1
        ' FAC and CONTA vouchers print as an invoice with an optional delivery note. Any other
        ' type prints ImprimirComprobante three times, with i running from 1 to 3.
        If TextBox3.Text = "FAC" Or TextBox3.Text = "CONTA" Then
            ImprimirFactura()
            If MsgBox("Desea Imprimir la Nota de Remisión?...", MsgBoxStyle.Question + MsgBoxStyle.YesNo) = vbYes Then
                ImprimirNotaRemision()
            End If
        Else
            While i <= 3
                ImprimirComprobante() ' lamamos a funcion imprimir comprobante que genera el documento de venta
                i += 1
            End While
        End If
        ' Nuevo runs after both insert and update, leaving the form ready for the next sale.
        Nuevo()

    End Sub

    Private Sub ImprimirFactura()

        Dim dlgImprimir As New frmMensaje
        dlgImprimir.lblMensaje.Text = "Desea imprimir la Factura Nro. " & TextBox3.Text & " - " & TextBox4.Text
        dlgImprimir.ShowDialog()
        If dlgImprimir.DialogResult = Windows.Forms.DialogResult.Yes Then

            nomImpresora = ""
            Try
                ' The printer is looked up by voucher type code, printing machine address, company
                ' and branch. If several rows come back, the last one wins.
                dr = sentdetpc.Ultimo(TextBox3.Tag, Principal.IpMaquinaImp, Principal.EmpCodigo, Principal.SucCodigo)
                Try
                    While dr.Read
                        nomImpresora = dr.Item("impresora")
                    End While
                Catch ex As Exception
                Finally
                    dr.Close()
                End Try
            Catch ex As Exception
            End Try
            If nomImpresora = "" Then
                Mensaje("Comprobante no impreso")
            Else
                Mensaje("Imprimiendo Comprobante")
                ImpresionFactura(nomImpresora)
            End If
        Else
            Mensaje("Comprobante no impreso")
        End If
        dlgImprimir.Dispose()
    End Sub
    Private Sub ImprimirNotaRemision()
        Dim sisInfo As New Funcion.Sistema
        Dim objInfo As New SentInformes.Informes
        Dim Path As String
        Dim objeRpt As impNotaRemision
        Path = sisInfo.AppPath(False)
        Try
            Dim strUltimo As String
            ' When the application path ends in "bin", the last four characters are cut. For
            ' example, "C:\App\bin" becomes "C:\App", so the schema DsBalance.xsd is taken from
            ' the parent folder.
            strUltimo = Path.Substring(Path.Length - 3, 3)
            If strUltimo = "bin" Then
                Path = Path.Substring(0, Path.Length - 4)
            End If
        Finally
        End Try
        Path = Path & "\DsBalance.xsd"

        objeRpt = New impNotaRemision
        ' The delivery note is built from this sale's code and goes to Principal.nomImpresora, not
        ' to the printer that ImprimirFactura looked up.
        objeRpt.SetDataSource(objInfo.ImpNotaRemisionLegal(Path, CLng(TextBox1.Text), candecimales))
        objeRpt.PrintOptions.PrinterName = Principal.nomImpresora
        Try
            ' One copy, uncollated; a page range of 0 to 0 prints every page. A failure is shown
            ' as a message box, and the report is still closed and disposed.
            objeRpt.PrintToPrinter(1, False, 0, 0)
        Catch ex As Exception
            MsgBox(ex.ToString)
        End Try
        objeRpt.Close()
        objeRpt.Dispose()

        Mensaje("Imprimiendo Nota de Remisión...")

    End Sub
    ''' <summary>
    ''' Public entry point that prints the invoice of the sale in TextBox1 on the named printer,
    ''' using the same schema path rule as the delivery note.
    ''' </summary>
    Public Sub ImpresionFactura(ByVal nomImpresora As String)
        Dim sisInfo As New Funcion.Sistema
        Dim objInfo As New SentInformes.Informes
        Dim Path As String
        Dim objeRpt As impFacturaUltimoNuevo
        Path = sisInfo.AppPath(False)
        Try
            Dim strUltimo As String
            strUltimo = Path.Substring(Path.Length - 3, 3)
            If strUltimo = "bin" Then
                Path = Path.Substring(0, Path.Length - 4)
            End If
        Finally
        End Try
        Path = Path & "\DsBalance.xsd"

        objeRpt = New impFacturaUltimoNuevo
        ' The report data is fetched with the company, its description, the branch, the sale code
        ' and the number of decimals used for amounts.
        objeRpt.SetDataSource(objInfo.ImpFacturaUltimoNuevo(Path, Principal.EmpCodigo, Principal.EmpDescripcion, Principal.SucCodigo, CLng(TextBox1.Text), CInt(Principal.CANDECIMALESIMPORTE)))
        objeRpt.PrintOptions.PrinterName = nomImpresora
        Try
            objeRpt.PrintToPrinter(1, False, 0, 0)
        Catch ex As Exception
            MsgBox(ex.ToString)
        End Try
        objeRpt.Close()
        objeRpt.Dispose()

        Mensaje("Imprimiendo Factura...")

    End Sub

    ''' <summary>
    ''' Turns diasVencimiento into a step in days and an instalment count. For 20 days: step 20,
    ''' count 0. For 60 days: step 30, count 2. For 45 days the result 1.5 is not whole, so the step
    ''' is 45 and the count 0.
    ''' </summary>
    Private Sub PrimerVencimiento()
        frecuencia = 0 : cantidadcuotas = 0
        If diasVencimiento <= 30 Then
            frecuencia = CDec(diasVencimiento)
            cantidadcuotas = 0
        Else
            cantidadcuotas = CDec(diasVencimiento / 30)
            If Int(cantidadcuotas) = cantidadcuotas Then
                frecuencia = CDec(30)
                cantidadcuotas = Int(cantidadcuotas)
            Else
                frecuencia = CDec(diasVencimiento)
                cantidadcuotas = 0
            End If
        End If
        NumericUpDown1.Value = cantidadcuotas
        ' The first due date is the sale date in TextBox5 plus the step, so TextBox5 must hold a
        ' valid date.
        TextBox22.Text = CDate(TextBox5.Text).AddDays(frecuencia)
    End Sub

    Private Sub Cancelar()
        Dim dlgRes As New frmMensaje
        dlgRes.lblMensaje.Text = "Realmente desea Cancelar la carga de este Comprobante?"
        ' No is preselected so that pressing Enter does not throw away the voucher.
        dlgRes.cmdNo.Select()
        dlgRes.ShowDialog()
        If dlgRes.DialogResult = System.Windows.Forms.DialogResult.Yes Then
            ' On Yes the lines and fields are cleared and the buttons enabled again, undoing the
            ' locking done by Nuevo and Modificar.
            detVentas.Clear()
            limpiarDetalle()
            limpiar()
            CheckBox1.Enabled = True
            HabilitarBotones()
        End If
        dlgRes.Dispose()


    End Sub

    Private Sub Eliminar()
        Dim codigo As Long
        codigo = Me.TextBox1.Text
        ' A sale with applied payments cannot be deleted, the same guard as in Anular and
        ' Modificar.
        If sentFuncion.Maximo("CODVENTA", "FACTURAAFECTADA WHERE CODVENTA = " & codigo & " ") > 0 Then
            Mensaje("Esta venta no se puede eliminar porque ya tiene cobros aplicados")
            Exit Sub
        End If
        Dim dlgRes As frmMensaje
        dlgRes = New frmMensaje
        dlgRes.lblMensaje.Text = "Desea eliminar el Comprobante"
        dlgRes.ShowDialog()
        If dlgRes.DialogResult = System.Windows.Forms.DialogResult.Yes Then
            If sentVentas.eliminar(TextBox1.Text, TextBox17.Tag, detVentas, detcobranza) Then
                Mensaje("Registro eliminado correctamente")
                ' As after a void, CargarDatos forces the next navigation to reload the browsing
                ' set without the deleted sale.
                CargarDatos = True
                limpiar() : limpiarDetalle() : Me.cmdNuevo.Select() : MakeTable()
                MakeDataStyle() : myDataSet = New DataSet("detVentas") : dgDetalle.DataSource = myDataSet.tables("detVentas")
            Else
                Mensaje("El registro no se ha eliminado")
            End If
        End If
        dlgRes.Dispose()
    End Sub

    Sub Primero()
        ' The four movers share one sequence: reset EstadoDetalle, reload the browsing set if
        ' flagged, move the binding position, rebind the fields, then load lines only when a sale
        ' code is shown.
        EstadoDetalle = 0
        VerificarDatos()
        Me.BindingContext(dsRecorrer, "Table").Position = 0
        AsignarDataBinds(dsRecorrer)
        If TextBox1.Text.Length > 0 Then
            CargarDetalle()
        End If
    End Sub
    Sub Siguiente()
        EstadoDetalle = 0
        VerificarDatos()
        ' The binding manager keeps Position inside the rows, so moving past the last or first
        ' record stays on that record.
        Me.BindingContext(dsRecorrer, "Table").Position += 1
        AsignarDataBinds(dsRecorrer)
        If TextBox1.Text.Length > 0 Then
            CargarDetalle()
        End If
    End Sub
    Sub Anterior()
        EstadoDetalle = 0
        VerificarDatos()
        Me.BindingContext(dsRecorrer, "Table").Position -= 1
        AsignarDataBinds(dsRecorrer)
        If TextBox1.Text.Length > 0 Then
            CargarDetalle()
        End If
    End Sub
    Sub Ultimo()
        EstadoDetalle = 0
        VerificarDatos()
        ' Count - 1 is the last row of the "Table" table in dsRecorrer.
        Me.BindingContext(dsRecorrer, "Table").Position = Me.BindingContext(dsRecorrer, "Table").Count - 1
        AsignarDataBinds(dsRecorrer)
        If TextBox1.Text.Length > 0 Then
            CargarDetalle()
        End If
    End Sub
    Public Sub VerificarDatos()
        ' The set is reloaded only when flagged, and clearing the flag lets later moves reuse the
        ' cached rows until the next void or delete.
        If CargarDatos Then
            dsRecorrer.Clear()
            dsRecorrer = sentVentas.DsRecorrerCodigo(EmpCodigo)
            ' The detail grid is pointed at the whole browsing set here, and CargarDetalle fills
            ' the lines once a record is positioned.
            dgDetalle.DataSource = dsRecorrer
            AsignarDataBinds(dsRecorrer)
            CargarDatos = False
        End If
    End Sub
End Class
End Namespace

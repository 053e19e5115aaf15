' Saves, edits, annuls, deletes and prints consignment sales for this form, and moves through the
' saved sales one record at a time. Nuevo loads default branch, voucher type and carrier codes,
' rebuilds the empty detail and installment tables and resets the totals. Grabar checks the
' header, carrier, detail and payment data before it calls sentVentas.insertar, then prints and
' calls Nuevo again. Modificar, Anular and Eliminar each first look for applied collections in
' FACTURAAFECTADA and stop if any exist. The navigation methods share the CargarDatos flag, so
' dsRecorrer is reloaded only after a change.
Imports System.Data.SqlClient
Namespace stock
Partial Public Class VentasConsignacion
    Inherits System.Windows.Forms.Form

    Private Sub Nuevo()
        TextBox17.Text = "8"
        ' Each default code gets its internal key into Tag through Validar_Tabla and its
        ' description into a label; Grabar and Anular later read these Tag values, not the visible
        ' text.
        TextBox17.Tag = sentFuncion.Validar_Tabla("CODSUCURSAL", "SUCURSAL", "NUMSUCURSAL", TextBox17.Text.Trim(), Principal.EmpCodigo)
        Label31.Text = sentFuncion.Descripcion_Tabla("DESSUCURSAL", "SUCURSAL", "NUMSUCURSAL", TextBox17.Text.Trim(), Principal.EmpCodigo)
        TextBox3.Text = "CRE"
        TextBox3.Tag = sentFuncion.Validar_Tabla("CODCOMPROBANTE", "TIPOCOMPROBANTE", "NUMTIPOCOMPRO", TextBox3.Text, Principal.EmpCodigo)
        Label20.Text = sentFuncion.Descripcion_Tabla("DESCOMPROBANTE", "TIPOCOMPROBANTE", "NUMTIPOCOMPRO", TextBox3.Text, Principal.EmpCodigo)
        TextBox18.Text = "15"
        TextBox18.Tag = sentFuncion.Validar_Tabla("CODPROVEEDOR", "PROVEEDOR", "NUMPROVEEDOR", TextBox18.Text, Principal.EmpCodigo)
        Label34.Text = sentFuncion.Descripcion_Tabla("APELLIDO", "PROVEEDOR", "NUMPROVEEDOR", TextBox18.Text, Principal.EmpCodigo)
        CargarVentasConfig()
        ' A ModificaPrecio of 0 makes the price box read-only; any other value lets the user edit
        ' it.
        If ModificaPrecio = 0 Then
            TxtMoneda4.ReadOnly = True
        Else
            TxtMoneda4.ReadOnly = False
        End If
        ' The date is filled only when empty, so a date from the previous voucher stays in place.
        If TextBox5.Text = "" Then
            TextBox5.Text = funFecha()
        End If

        limpiarDetalle()
        TextBox2.Focus()
        ' The detail grid and installment grid are rebuilt from scratch, so no rows from a saved
        ' or cancelled voucher stay in detVentas or detcobranza.
        MakeTable()
        MakeDataStyle()
        myDataSet = New DataSet("detVentas")
        dgDetalle.DataSource = myDataSet.tables("detVentas")
        MakeTableFpago()
        MakeDataStyleCobranza()
        myDataSet2 = New DataSet("detcobranza")
        DgCuotas.DataSource = myDataSet2.tables("detcobranza")
        If Principal.CALCIVA = 1 Then
            IvaPredeterminado()
        End If
        TxtMoneda17.Text = 0
        ' Principal.CALCDESC decides whether the discount box can be edited; it is set to 0 first
        ' either way.
        If Principal.CALCDESC = 1 Then
            TxtMoneda17.ReadOnly = False
        Else
            TxtMoneda17.ReadOnly = True
        End If
        TxtMoneda17.DataBindings.Clear()
        TxtMoneda17.TextoSQL(TxtMoneda17.Text)

        If TextBox6.Text = "" Then
            MonedaPredeterminada()
        End If

        txtFocus.Text = "agregarNuevoDetalle()"
        textfocus2.Text = "agregarcuotas()"
        TextBox2.Text = ""
        TextBox4.Text = ""
        TxtMoneda7.Text = ""
        TxtMoneda8.Text = ""
        TxtMoneda9.Text = ""
        TxtMoneda10.Text = ""
        TxtMoneda11.Text = ""
        TxtMoneda12.Text = ""
        TxtMoneda26.Text = ""
        TextBox19.Text = ""
        TextBox20.Text = ""
        TextBox21.Text = ""
        TextBox8.Text = 0
        Estado = 0
        ' TextBox13 starts at 1, which sends Grabar down its credit branch unless the user changes
        ' it.
        TextBox11.Text = 1
        TextBox13.Text = 1
        Label19.Text = ""
        Label21.Text = ""
        DeshabilitarBotones()
        ' Grabar inserts only while the button caption is exactly "&Grabar", so this caption sets
        ' the form back to insert mode.
        Me.cmdGrabar.Text = "&Grabar"
        CheckBox1.Enabled = False
        GroupBox7.Enabled = True
        decimalmoneda()
    End Sub

    Private Sub Modificar()
        Dim var As Long
        var = TextBox1.Text
        Dim codigo As Long
        ' Any CODVENTA above zero in FACTURAAFECTADA means collections are already applied to this
        ' sale; this check blocks the change. TextBox1 is converted to Long without a length
        ' check, so a sale must be loaded first.
        codigo = sentFuncion.Maximo("CODVENTA", "FACTURAAFECTADA WHERE CODVENTA = " & var & " ")
        If codigo > 0 Then
            Mensaje("Esta venta no se puede modificar porque ya tiene cobros aplicados")
            Exit Sub
        End If
        Dim pregunta As New frmMensaje
        pregunta.lblMensaje.Text = "Desea modificar el Comprobante"
        pregunta.ShowDialog()
        If pregunta.DialogResult = Windows.Forms.DialogResult.Yes Then
            DeshabilitarBotones()
            ' The caption change only switches the mode; in Grabar the "&GrabarMod." caption skips
            ' insertar.
            Me.cmdGrabar.Text = "&GrabarMod."
        End If
        pregunta.Dispose()
    End Sub

    Private Sub Anular()
        ' Unlike Modificar and Eliminar, this method does nothing at all when no sale code is
        ' loaded.
        If TextBox1.Text.Length > 0 Then
            Dim var As Long
            var = TextBox1.Text
            Dim codigo As Long
            codigo = sentFuncion.Maximo("CODVENTA", "FACTURAAFECTADA WHERE CODVENTA = " & var & " ")
            If codigo > 0 Then
                Mensaje("Esta venta no se puede anular porque ya tiene cobros aplicados")
                Exit Sub
            End If
            ' An ESTADO of 1 is reported as an already annulled sale, so a second annulment is
            ' refused.
            If sentFuncion.Validar_Tabla("ESTADO", "VENTAS", "CODVENTA", TextBox1.Text, Principal.EmpCodigo) = 1 Then
                Mensaje("Esta venta ya está anulada")
                Exit Sub
            End If
            Dim pregunta As New frmMensaje
            pregunta.lblMensaje.Text = "Desea anular el Comprobante"
            pregunta.ShowDialog()
            If pregunta.DialogResult = Windows.Forms.DialogResult.Yes Then
                ' The branch key from TextBox17.Tag and both detail tables are passed along with
                ' the sale code.
                If sentVentas.anular(CType(TextBox1.Text, Long), CType(TextBox17.Tag, Long), detVentas, detcobranza) = True Then
                    Mensaje("Comprobante anulado correctamente")
                    ' Setting CargarDatos makes the next navigation call reload dsRecorrer, so the
                    ' annulled sale is shown with fresh data.
                    CargarDatos = True
                    limpiar()
                    limpiarDetalle()
                    Me.cmdNuevo.Select()
                    MakeTable()
                    MakeDataStyle()
                    myDataSet = New DataSet("detVentas")
                    dgDetalle.DataSource = myDataSet.tables("detVentas")
                Else
                    Mensaje("El registro no se ha anulado")
                End If
            End If
            pregunta.Dispose()
        End If
    End Sub

    Private Sub Grabar()
        Dim filaDetalle(999999) As String
        ' The checks run in a fixed order: client, currency, both exchange rates, carrier or
        ' driver, carrier RUC, vehicle brand and plate, detail lines and payment method. The first
        ' failure shows a message, moves focus and stops.
        If TextBox2.Tag = 0 Then
            Mensaje("No ha seleccionado un Cliente")
            TextBox2.Focus()
        Else
            If TextBox6.Tag = 0 Then
                Mensaje("No ha seleccionado una moneda para este Comprobante")
                TextBox6.Focus()
            Else
                If TxtMoneda1.Text = "" Then
                    Mensaje("No ha cargado una Cotización1")
                    TxtMoneda1.Focus()
                Else
                    If TxtMoneda2.Text = "" Then
                        Mensaje("No ha cargado una Cotización2")
                        TxtMoneda2.Focus()
                    Else
                        ' A carrier or a driver is enough; only both being unset stops the save.
                        If TextBox18.Tag = 0 And TextBox19.Tag = 0 Then
                            Mensaje("No ha seleccionado el Transportista o el Chofer correspondiente")
                            TextBox18.Focus()
                        Else
                            If TextBox18.Tag > 0 Then
                                ' A carrier whose trimmed RUC is empty is refused.
                                If sentFuncion.Descripcion_Tabla("RTRIM(RUC)", "PROVEEDOR", "NUMPROVEEDOR", TextBox18.Text, Principal.EmpCodigo) = "" Then
                                    Mensaje("Este Transportista no tiene su RUC correspondiente")
                                    Exit Sub
                                End If
                            End If
                            If TextBox19.Tag > 0 Then
                                If TextBox20.Text.Length = 0 Then
                                    Mensaje("No ha definido la marca del vehiculo correspondiente")
                                    TextBox19.Focus()
                                    Exit Sub
                                Else
                                    If TextBox21.Text.Length = 0 Then
                                        Mensaje("No ha definido la chapa del vehiculo correspondiente")
                                        TextBox19.Focus()
                                        Exit Sub
                                    End If
                                End If
                            End If
                            Dim filas As Integer = detVentas.Rows.Count
                            If filas = 0 Then
                                Mensaje("El comprobante número " & Me.TextBox4.Text & " no contiene lineas de Detalle ")
                            Else
                                ' One of the two payment radio buttons must be checked.
                                If RadioButton1.Checked = False Then
                                    If RadioButton2.Checked = False Then
                                        Mensaje("Ingrese la forma de pago del Comprobante")
                                        RadioButton1.Focus()
                                        Exit Sub
                                    End If
                                End If
                                Dim d As Integer
                                ' A TextBox13 value of 1 is the credit branch. With no
                                ' installments entered, they are generated from the configured due
                                ' days; otherwise their total must match the voucher total.
                                If TextBox13.Text = 1 Then
                                    If detcobranza.Rows.Count = 0 Then
                                        'Controlar limite de crédito
                                        If ControlLimite = 1 Then
                                            Dim VFuturo, VCotizacion, VTotal As Decimal
                                            VTotal = 0
                                            VCotizacion = CType(TxtMoneda1.Text, Decimal)
                                            VFuturo = CType(TxtMoneda12.Text, Decimal)
                                            VTotal = totalsaldo + (VFuturo * VCotizacion)
                                            If VTotal > LimiteCredito Then
                                                Dim mensaje2 As String
                                                mensaje2 = "Este cliente supera su límite de crédito definido!!"
                                                System.Windows.Forms.MessageBox.Show(mensaje2)
                                                Estado = 9
                                            End If
                                        End If
                                        ' PrimerVencimiento fills TextBox22 with the first due
                                        ' date; GeneraCuotas runs only when that text parses as a
                                        ' date.
                                        PrimerVencimiento()
                                        If IsDate(TextBox22.Text) Then
                                            TextBox22.Text = CDate(TextBox22.Text)
                                            GeneraCuotas()
                                        Else
                                            Mensaje("Configurar en ventas el Vencimiento de facturas")
                                        End If
                                    Else
                                        ' MakeTotalesCobranza2 refreshes TxtMoneda14 with the
                                        ' installment total before it is compared with the voucher
                                        ' total in TxtMoneda12.
                                        MakeTotalesCobranza2()
                                        Dim tc As Decimal = TxtMoneda14.Text
                                        Dim ti As Decimal = TxtMoneda12.Text
                                        If tc <> ti Then
                                            Mensaje("El importe total del Crédito debe coincidir con el importe total del Comprobante")
                                            ' On a mismatch CargarFormaPago is set to 3 and the
                                            ' save is abandoned, so the user can fix the
                                            ' installments.
                                            CargarFormaPago = 3
                                            RadioButton2.Focus()
                                            Exit Sub
                                        End If
                                    End If
                                Else
                                    ' In the other payment branch the installment table is
                                    ' replaced with an empty one, so no installments are sent to
                                    ' insertar.
                                    MakeTableFpago()
                                    MakeDataStyleCobranza()
                                    myDataSet2 = New DataSet("detcobranza")
                                    DgCuotas.DataSource = myDataSet2.tables("detcobranza")
                                End If
                                d = 0
                                If d <> 0 Then
                                    Exit Sub
                                Else
                                    ' Each currency box has TextoText called with its own text
                                    ' right before its TxtMonedaBase value is read by insertar.
                                    TxtMoneda1.TextoText(Me.TxtMoneda1.Text)
                                    TxtMoneda2.TextoText(Me.TxtMoneda2.Text)
                                    TxtMoneda3.TextoText(Me.TxtMoneda3.Text)
                                    TxtMoneda4.TextoText(Me.TxtMoneda4.Text)
                                    TxtMoneda5.TextoText(Me.TxtMoneda5.Text)
                                    TxtMoneda6.TextoText(Me.TxtMoneda6.Text)
                                    TxtMoneda7.TextoText(Me.TxtMoneda7.Text)
                                    TxtMoneda8.TextoText(Me.TxtMoneda8.Text)
                                    TxtMoneda9.TextoText(Me.TxtMoneda9.Text)
                                    TxtMoneda10.TextoText(Me.TxtMoneda10.Text)
                                    TxtMoneda11.TextoText(Me.TxtMoneda11.Text)
                                    TxtMoneda12.TextoText(Me.TxtMoneda12.Text)
                                    TxtMoneda13.TextoText(Me.TxtMoneda13.Text)
                                    TxtMoneda14.TextoText(Me.TxtMoneda14.Text)
                                    TxtMoneda17.TextoText(Me.TxtMoneda17.Text)

                                    If Me.cmdGrabar.Text = "&Grabar" Then
                                        TextBox1.Text = CType(sentVentas.insertar(CType(1, Long), CType(TextBox6.Tag, Long), CType(Principal.UsuCodigo, Long), CType(Principal.EmpCodigo, Long), CType(TextBox17.Tag, Integer), CType(TextBox2.Tag, Long), CType(TextBox3.Tag, Integer), TextBox4.Text, CType(TextBox5.Text, Date), Me.TxtMoneda1.TxtMonedaBase, Me.TxtMoneda2.TxtMonedaBase, Me.TxtMoneda7.TxtMonedaBase, Me.TxtMoneda8.TxtMonedaBase, Me.TxtMoneda11.TxtMonedaBase, Me.TxtMoneda10.TxtMonedaBase, Me.TxtMoneda17.TxtMonedaBase, CType(TextBox7.Tag, Integer), CType(Estado, Integer), TextBox11.Text, detVentas, detcobranza, TextBox13.Text, Principal.IpMaquina, CType(TextBox18.Tag, Long), CType(TextBox19.Tag, Long), TextBox20.Text, TextBox21.Text, tipoprecio, Principal.SucCodigo, CInt(codcompro)), String)
                                        ' insertar returns the new sale code; a code of 0 means
                                        ' nothing was saved, and printing and the reset are
                                        ' skipped.
                                        If TextBox1.Text = 0 Then
                                            Mensaje("El registro no se ha grabado, vuelva a intentarlo")
                                            Exit Sub
                                        End If
                                        ' The stored number is read back because it can differ
                                        ' from the one typed in TextBox4; the user is told the
                                        ' stored number when they differ.
                                        numero = sentFuncion.Descripcion_Tabla("NUMVENTA", "VENTAS", "CODVENTA", CType(TextBox1.Text, String), Principal.EmpCodigo)
                                        If numero <> TextBox4.Text Then
                                            TextBox4.Text = numero
                                            Mensaje("Registro grabado con Numero de Comprobante: " & numero)
                                        Else
                                            Mensaje("Registro grabado correctamente")
                                        End If
                                    End If
                                    Dim vec As Integer
                                    vec = 1
                                    ' A voucher type of "FAC" prints an invoice and offers a
                                    ' delivery note. Any other type calls ImprimirComprobante
                                    ' three times (vec 1, 2, 3).
                                    If TextBox3.Text = "FAC" Then
                                        ImprimirFactura()
                                        Dim resNR As New MsgBoxResult
                                        resNR = MsgBox("Desea Imprimir la Nota de Remisión?...", MsgBoxStyle.YesNo + MsgBoxStyle.Question)
                                        If resNR = vbYes Then
                                            ImprimirNotaRemision()
                                        End If
                                    Else
                                        Do While vec <= 3
                                            ImprimirComprobante()
                                            vec += 1
                                        Loop
                                    End If
                                    ' Nuevo runs after printing, so the form is ready for the next
                                    ' voucher.
                                    Nuevo()
                                End If
                            End If
                        End If
                    End If
                End If
            End If
        End If
    End Sub

    Private Sub ImprimirFactura()
        Dim pregunta As New frmMensaje
        pregunta.lblMensaje.Text = "Desea imprimir la Factura Nro. " & TextBox3.Text & " - " & TextBox4.Text
        pregunta.ShowDialog()
        If pregunta.DialogResult = Windows.Forms.DialogResult.Yes Then
            Try
                ' The printer name comes from the rows for this voucher type, machine, company and
                ' branch; the last row read wins. Read errors are caught and ignored, and
                ' nomImpresora is not cleared here, so a name set earlier stays when no row is
                ' found.
                dr = sentdetpc.Ultimo(CType(TextBox3.Tag, Long), Principal.IpMaquinaImp, Principal.EmpCodigo, Principal.SucCodigo)
                Try
                    While dr.Read
                        Principal.nomImpresora = dr.Item("impresora")
                    End While
                Catch ex As Exception
                Finally
                    dr.Close()
                End Try
            Catch ex As Exception
            End Try
            ' An empty printer name cancels printing with a message instead of sending the report.
            If Principal.nomImpresora = "" Then
                Mensaje("Comprobante no impreso")
            Else
                Mensaje("Imprimiendo Comprobante")
                ImpresionFactura(Principal.nomImpresora)
            End If
        Else
            Mensaje("Comprobante no impreso")
        End If
        pregunta.Dispose()
    End Sub

    ''' <summary>
    ''' Uses Principal.nomImpresora as ImprimirFactura left it, so it depends on being called after
    ''' that method, as Grabar does.
    ''' </summary>
    Private Sub ImprimirNotaRemision()
        Dim app As Funcion.Sistema
        Dim info As SentInformes.Informes
        app = New Funcion.Sistema
        info = New SentInformes.Informes
        Dim appPath As String
        appPath = app.AppPath(False)
        Try
            Dim directorio As String
            ' When the program path ends in "bin", those three letters and the separator before
            ' them are cut off, so the schema file is looked up in the parent folder.
            directorio = appPath.Substring(appPath.Length - 3, 3)
            If directorio = "bin" Then
                appPath = appPath.Substring(0, appPath.Length - 4)
            End If
        Finally
        End Try
        appPath = appPath & "\DsBalance.xsd"
        Dim comprobanteRem As New impNotaRemision
        ' The delivery note data is built from the saved sale code in TextBox1 and candecimales.
        comprobanteRem.SetDataSource(info.ImpNotaRemisionLegal(appPath, CLng(TextBox1.Text), candecimales))
        comprobanteRem.PrintOptions.PrinterName = Principal.nomImpresora

        Try
            ' Prints one copy; a print error is shown in full, and the report is closed and
            ' disposed either way.
            comprobanteRem.PrintToPrinter(1, False, 0, 0)
        Catch ex As Exception
            MsgBox(ex.ToString)
        End Try
        comprobanteRem.Close()
        comprobanteRem.Dispose()
        Mensaje("Imprimiendo Nota de Remisión...")

    End Sub

    Public Sub ImpresionFactura(ByVal nomImpresora As String)
        Dim app As Funcion.Sistema
        Dim info As SentInformes.Informes

        app = New Funcion.Sistema
        info = New SentInformes.Informes

        Dim appPath As String
        appPath = app.AppPath(False)
        Try
            Dim directorio As String
            directorio = appPath.Substring(appPath.Length - 3, 3)
            If directorio = "bin" Then
                appPath = appPath.Substring(0, appPath.Length - 4)
            End If
        Finally
        End Try
        appPath = appPath & "\DsBalance.xsd"
        Dim comprobanteNuevoV As New impFacturaUltimoNuevo
        ' The invoice data is built for the current company, branch and saved sale code, with
        ' Principal.CANDECIMALESIMPORTE as the decimal count.
        comprobanteNuevoV.SetDataSource(info.ImpFacturaUltimoNuevo(appPath, Principal.EmpCodigo, Principal.EmpDescripcion, Principal.SucCodigo, CLng(TextBox1.Text), CInt(Principal.CANDECIMALESIMPORTE)))
        comprobanteNuevoV.PrintOptions.PrinterName = nomImpresora
        Try
            ' Prints one copy to the printer passed in; a print error is shown, and the report is
            ' still closed and disposed.
            comprobanteNuevoV.PrintToPrinter(1, False, 0, 0)
        Catch ex As Exception
            MsgBox(ex.ToString)
        End Try
        comprobanteNuevoV.Close()
        comprobanteNuevoV.Dispose()
        Mensaje("Imprimiendo Factura...")
    End Sub

    ''' <summary>
    ''' Splits diasVencimiento into a frequency and an installment count. Example: 60 days gives
    ''' 60/30 = 2, a whole number, so the frequency is 30, there are 2 installments and the first
    ''' due date is 30 days after the voucher date. 45 days gives 1.5, so the frequency is 45 and
    ''' the count is left unset. 20 days gives a frequency of 20.
    ''' </summary>
    Private Sub PrimerVencimiento()
        frecuencia = Nothing
        cantidadcuotas = Nothing
        If diasVencimiento <= 30 Then
            frecuencia = diasVencimiento
            cantidadcuotas = Nothing
        Else
            cantidadcuotas = (diasVencimiento / 30)
            ' Int(x) = x is true only when the days are an exact multiple of 30.
            If Int(cantidadcuotas) = cantidadcuotas Then
                frecuencia = 30
                cantidadcuotas = Int(cantidadcuotas)
            Else
                frecuencia = diasVencimiento
                cantidadcuotas = Nothing
            End If
        End If
        NumericUpDown1.Value = cantidadcuotas
        ' The first due date is the voucher date in TextBox5 plus the frequency in days.
        TextBox22.Text = CDate(TextBox5.Text).AddDays(frecuencia)
    End Sub

    Private Sub Cancelar()
        Dim pregunta As New frmMensaje
        pregunta.lblMensaje.Text = "Realmente desea Cancelar la carga de este Comprobante?"
        ' The No button is selected, so Enter alone does not cancel the voucher.
        pregunta.cmdNo.Select()
        pregunta.ShowDialog()
        If pregunta.DialogResult = Windows.Forms.DialogResult.Yes Then
            ' Only on confirmation is the loaded detail discarded and the buttons enabled again.
            detVentas.Clear()
            limpiarDetalle()
            limpiar()
            CheckBox1.Enabled = True
            HabilitarBotones()
        End If
        pregunta.Dispose()
    End Sub

    Private Sub Eliminar()
        Dim var As Long
        var = TextBox1.Text
        Dim codigo As Long
        ' Same applied-collections check as Modificar: a sale with collections cannot be deleted,
        ' and TextBox1 must hold a numeric code.
        codigo = sentFuncion.Maximo("CODVENTA", "FACTURAAFECTADA WHERE CODVENTA = " & var & " ")
        If codigo > 0 Then
            Mensaje("Esta venta no se puede eliminar porque ya tiene cobros aplicados")
            Exit Sub
        End If
        Dim pregunta As New frmMensaje
        pregunta.lblMensaje.Text = "Desea eliminar el Comprobante"
        pregunta.ShowDialog()
        If pregunta.DialogResult = Windows.Forms.DialogResult.Yes Then
            If sentVentas.eliminar(CType(TextBox1.Text, Long), CType(TextBox17.Tag, Long), detVentas, detcobranza) = True Then
                Mensaje("Registro eliminado correctamente")
                ' Marks the navigation data as out of date, so the deleted sale is no longer
                ' offered when browsing.
                CargarDatos = True
                limpiar()
                limpiarDetalle()
                Me.cmdNuevo.Select()
                MakeTable()
                MakeDataStyle()
                myDataSet = New DataSet("detVentas")
                dgDetalle.DataSource = myDataSet.tables("detVentas")
            Else
                Mensaje("El registro no se ha eliminado")
            End If
        End If
        pregunta.Dispose()
    End Sub

    Public Sub Primero()
        ' Each navigation method follows the same order: reset EstadoDetalle, reload if needed,
        ' move the position, rebind, then load the detail only when a sale code is shown.
        EstadoDetalle = 0
        VerificarDatos()
        Me.BindingContext(dsRecorrer, "Table").Position = 0
        AsignarDataBinds(dsRecorrer)
        If TextBox1.Text.Length > 0 Then
            CargarDetalle()
        End If
    End Sub

    Public Sub Siguiente()
        EstadoDetalle = 0
        VerificarDatos()
        ' A CurrencyManager keeps the position inside the row range, so moving past the last row
        ' stays on it.
        Me.BindingContext(dsRecorrer, "Table").Position += 1
        AsignarDataBinds(dsRecorrer)
        If TextBox1.Text.Length > 0 Then
            CargarDetalle()
        End If
    End Sub

    Public Sub Anterior()
        EstadoDetalle = 0
        VerificarDatos()
        ' Moving back from the first row stays on the first row for the same reason.
        Me.BindingContext(dsRecorrer, "Table").Position -= 1
        AsignarDataBinds(dsRecorrer)
        If TextBox1.Text.Length > 0 Then
            CargarDetalle()
        End If
    End Sub

    Public Sub Ultimo()
        EstadoDetalle = 0
        VerificarDatos()
        ' Count - 1 is the index of the last row; with no rows this is -1.
        Me.BindingContext(dsRecorrer, "Table").Position = Me.BindingContext(dsRecorrer, "Table").Count - 1
        AsignarDataBinds(dsRecorrer)
        If TextBox1.Text.Length > 0 Then
            CargarDetalle()
        End If
    End Sub

    Public Sub VerificarDatos()
        ' The query runs only when CargarDatos is set, and the flag is cleared afterwards, so
        ' browsing does not reload each time.
        If CargarDatos = True Then
            ' The old rows are cleared before the variable is given the newly loaded DataSet from
            ' DsRecorrerCodigo.
            dsRecorrer.Clear()
            dsRecorrer = sentVentas.DsRecorrerCodigo(Principal.EmpCodigo)
            dgDetalle.DataSource = dsRecorrer
            AsignarDataBinds(dsRecorrer)
            CargarDatos = False
        End If
    End Sub

End Class
End Namespace

' Handles the payment-method part of a purchase form: the payment currency and its exchange rates,
' the check that a bank account's currency matches the payment currency, and an in-memory grid of
' cheques. Cheques live in dtCheque, keyed by Linea, and each one is tied to a detFormaPago row
' through its LIN value, with lineaPago as the link. Form fields (codBanco, Cuenta, Cheque, Fecha,
' lineaPago, modificarCheque and others) carry values from AgregarCheque or CargarCheque into
' MakeDatasetCheque. dtCheque must exist before any cheque method runs, which is MakeTableCheque's
' job. Every change ends with MakeStyleCheque and then MostrarDataGridFormaPago, which redraw the
' grid.
Imports System.Data.SqlClient


Imports CrystalDecisions.CrystalReports.Engine
Imports CrystalDecisions.Shared
Imports System.Data.DataTableExtensions

Namespace Stock
Partial Public Class CompraCOPIAconretencion
    Inherits System.Windows.Forms.Form

#Region "FORMA DE PAGO"
    ''' <summary>
    ''' Runs when the account box loses focus: it validates the account and then checks that the
    ''' account's currency matches the payment currency held in TextBox24.Tag.
    ''' </summary>
    Private Sub TextBox29_Validated(ByVal sender As Object, ByVal e As System.EventArgs)
        ' The filter fragment "CODBANCO = n AND NUMCUENTA" limits the account lookup to the bank
        ' chosen in TextBox30, whose code is kept in its Tag. Val turns that Tag into a number.
        Principal.Mensaje(Principal.funcion.validacion_codigo_tabla_dependiente(cmdAceptaFormaPago, TextBox29, Label50, "CODBANCO", "CUENTABANCARIA", "DESCRIPCION", "CODBANCO = " & Val(TextBox30.Tag) & " AND NUMCUENTA", Principal.EmpCodigo), WinPopup1)
        If Not TextBox30.Text.Trim = "" And Not TextBox29.Text.Trim = "" Then
            ' Stores the account's currency code in Label50.Tag, so LimpiarCheque's reset to "0"
            ' also clears this value.
            Label50.Tag = Principal.funcion.Descripcion_Tabla("CODMONEDA", "CUENTABANCARIA", "CODBANCO = " & Val(TextBox30.Tag) & " AND NUMCUENTA", TextBox29.Text, Principal.EmpCodigo)
            ' For example, an account in currency 2 with payment currency 1 gives a warning, and
            ' focus goes back to the account box. The typed value itself is left in place.
            If Not Val(Label50.Tag) = Val(TextBox24.Tag) Then
                Principal.Mensaje("La moneda de la cuenta es distinta a la ingresada", WinPopup1)
                TextBox29.Focus()
            End If
        End If
    End Sub
    ''' <summary>
    ''' Loads the default currency row into the payment currency controls, copies it into codmoneda
    ''' and Moneda, and then derives the decimals and the exchange rates from it.
    ''' </summary>
    Private Sub MonedaPredeterminadaPago()
        Try
            Dim Dts As New DataSet
            Dts = Principal.funcion.Predeterminado("CODMONEDA", "NUMMONEDA", "DESMONEDA", "MONEDA", Principal.EmpCodigo, "PRIORIDAD")
            TextBox24.DataBindings.Clear()
            Label55.DataBindings.Clear()

            ' Adding the bindings pushes the first row of "Table" into the controls. Clearing them
            ' right after detaches the controls and leaves the values in place, so later edits
            ' never write back into the dataset.
            Label55.DataBindings.Add(New Binding("Text", Dts, "Table.DESMONEDA"))   'Descripcion de Moneda
            TextBox24.DataBindings.Add(New Binding("Text", Dts, "Table.NUMMONEDA"))   'Numero de Moneda
            TextBox24.DataBindings.Add(New Binding("Tag", Dts, "Table.CODMONEDA"))

            TextBox24.DataBindings.Clear()
            Label55.DataBindings.Clear()

            ' Read after unbinding. DecimalMonedaPago looks up by Moneda and MonedaCotizacionPago
            ' by TextBox24.Tag, so both calls below must come after these values are set.
            codmoneda = TextBox24.Tag
            Moneda = TextBox24.Text

            DecimalMonedaPago()
            MonedaCotizacionPago()

        Catch
        Finally
            ' Finally runs even when the Catch above has swallowed an error, so an empty currency
            ' number for any reason produces the warning.
            If TextBox24.Text = "" Then
                Principal.Mensaje("No existe una moneda predeterminada, por favor ingrese una", WinPopup1)
            End If
        End Try
    End Sub
    ''' <summary>
    ''' Fetches the purchase and sale rates of the payment currency for the date in Fecha1 and puts
    ''' them into the two rate boxes.
    ''' </summary>
    Private Sub MonedaCotizacionPago()
        Try
            Dim DtsCot As New DataSet
            ' Depends on TextBox24.Tag, which MonedaPredeterminadaPago must set first.
            DtsCot = Principal.funcion.Moneda_Cotizacion(Principal.EmpCodigo, TextBox24.Tag, Fecha1.FechaCadena)

            TxtMoneda36.DataBindings.Clear()
            TxtMoneda34.DataBindings.Clear()
            ' The same bind-then-clear step as in MonedaPredeterminadaPago copies the first row's
            ' rates without leaving a live binding.
            TxtMoneda36.DataBindings.Add(New Binding("Text", DtsCot, "Table.Cotizacion1Compra"))   '.CotizacionCompra
            TxtMoneda34.DataBindings.Add(New Binding("Text", DtsCot, "Table.Cotizacion2Compra"))   '..CotizacionVenta
            TxtMoneda36.DataBindings.Clear()
            TxtMoneda34.DataBindings.Clear()

            DecimalCotizacion()

            TxtMoneda36.TextoSQL(TxtMoneda36.Text)
            TxtMoneda34.TextoSQL(TxtMoneda34.Text)

        Catch
            ' Blanking both rates on any failure makes the Finally check below show the
            ' missing-rate warning.
            TxtMoneda36.Text = ""
            TxtMoneda34.Text = ""
        Finally
            If TxtMoneda36.Text.Length = 0 Then
                Principal.Mensaje("No existe una cotización cargada para la fecha " + Fecha1.FechaCadena + " , por favor ingrese una", WinPopup1)
            End If
        End Try
    End Sub
    ''' <summary>
    ''' Picks the decimal places for payment amounts. A currency with DECIMALES = 0 gets 0; any
    ''' other value gets the global Principal.CANDECIMALESIMPORTE, not the currency's own count.
    ''' </summary>
    Private Sub DecimalMonedaPago()
        '- Decimales de Moneda, si es igual a cero, el formato queda en cero decimales
        If Principal.funcion.Descripcion_Tabla("DECIMALES", "MONEDA", "NUMMONEDA", Moneda, Principal.EmpCodigo) = 0 Then
            canDecimalesFormaPago = 0
        Else
            '- Obtiene los Decimales de Principal
            canDecimalesFormaPago = Principal.CANDECIMALESIMPORTE
        End If
        ' Both amount boxes share the same count, so they always format alike.
        importeFormaPago.TxtMonedaDecimales = canDecimalesFormaPago
        TxtMoneda32.TxtMonedaDecimales = canDecimalesFormaPago
    End Sub
    Private Sub cmdAceptaFormaPago_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        AgregarDetalleFormaPago()
    End Sub
    Private Sub cmdEliminaFormaPago_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        EliminarDetalleFormaPago()
    End Sub
    ''' <summary>
    ''' Rebinds only the grid of the selected payment tab and then moves focus to the right field.
    ''' </summary>
    Private Sub MostrarDataGridFormaPago()
        Try
            ' All four grids are unbound first, so grids on tabs that are not selected stay empty
            ' until their tab is shown.
            dgFormaPago.DataSource = Nothing
            dgCheque.DataSource = Nothing
            dgTarjeta.DataSource = Nothing
            dgNotaCredito.DataSource = Nothing
            Select Case TabControl1.SelectedIndex
                Case 0 'Contado
                    ' The row count works as a condition here: any nonzero count counts as True.
                    If detFormaPago.Rows.Count Then
                        dgFormaPago.DataSource = detFormaPago
                        ' Selects the last row, which is the most recently added entry.
                        Dim gridCell As New DataGridCell(detFormaPago.Rows.Count - 1, 0)
                        dgFormaPago.CurrentCell = gridCell
                    Else
                        ' With no rows, the table styles are dropped as well, so the grid shows
                        ' nothing.
                        dgFormaPago.TableStyles.Clear()
                        dgFormaPago.DataSource = Nothing
                    End If
                Case 1 ' Cheque
                    If dtCheque.Rows.Count Then
                        dgCheque.DataSource = dtCheque
                        Dim gridCell As New DataGridCell(dtCheque.Rows.Count - 1, 0)
                        dgCheque.CurrentCell = gridCell
                    Else
                        dgCheque.TableStyles.Clear()
                        dgCheque.DataSource = Nothing
                    End If
                Case 2 ' tarjeta
                    If dtTarjeta.Rows.Count Then
                        dgTarjeta.DataSource = dtTarjeta
                        Dim gridCell As New DataGridCell(dtTarjeta.Rows.Count - 1, 0)
                        dgTarjeta.CurrentCell = gridCell
                    Else
                        dgTarjeta.TableStyles.Clear()
                        dgTarjeta.DataSource = Nothing
                    End If
                Case 3 'notaCredtio
                    If dtNotaCredito.Rows.Count Then
                        dgNotaCredito.DataSource = dtNotaCredito
                        Dim gridCell As New DataGridCell(dtNotaCredito.Rows.Count - 1, 0)
                        dgNotaCredito.CurrentCell = gridCell
                    Else
                        dgNotaCredito.TableStyles.Clear()
                        dgNotaCredito.DataSource = Nothing
                    End If
            End Select
            ' With no purchase number in TextBox1, focus goes to the first input of the current
            ' tab. Otherwise it goes to the accept button.
            If TextBox1.Text = "" Then
                Select Case TabControl1.SelectedIndex
                    Case 0
                        TextBox5.Focus()
                    Case 1
                        TextBox30.Focus()
                    Case 2
                        TextBox32.Focus()
                    Case 3
                        TextBox33.Focus()
                End Select
            Else
                btAceptarFp.Focus()
            End If
        Catch ex As Exception
        Finally
        End Try
    End Sub
#End Region
#Region "Detalle Factura Pago Cheque"
    ''' <summary>
    ''' Checks the cheque inputs, rejects a repeated bank and number pair, and stores the cheque in
    ''' dtCheque. Each failure shows the cheque tab, sets aceptar to False, focuses the field and
    ''' stops.
    ''' </summary>
    Private Sub AgregarCheque()
        ' The required fields are checked in this order: bank, account, movement type, cheque
        ' type, number, beneficiary, due date. Only the first empty one is reported.
        If TextBox30.Text.Trim = "" Then
            TabControl1.SelectedTab = TabPage3
            Principal.Mensaje("Ingrese un Banco", WinPopup1)
            aceptar = False
            TextBox30.Focus()
            Exit Sub
        End If
        If TextBox29.Text.Trim = "" Then
            TabControl1.SelectedTab = TabPage3
            Principal.Mensaje("Ingrese una Cuenta", WinPopup1)
            aceptar = False
            TextBox29.Focus()
            Exit Sub
        End If
        If TextBox13.Text.Trim = "" Then
            TabControl1.SelectedTab = TabPage3
            Principal.Mensaje("Ingrese un Tipo de Movimiento", WinPopup1)
            aceptar = False
            TextBox13.Focus()
            Exit Sub
        End If
        If TextBox19.Text.Trim = "" Then
            TabControl1.SelectedTab = TabPage3
            Principal.Mensaje("Ingrese un Tipo de Cheque", WinPopup1)
            aceptar = False
            TextBox19.Focus()
            Exit Sub
        End If
        If TextBox27.Text.Trim = "" Then
            TabControl1.SelectedTab = TabPage3
            Principal.Mensaje("Ingrese un Numero", WinPopup1)
            aceptar = False
            TextBox27.Focus()
            Exit Sub
        End If
        If TextBox26.Text.Trim = "" Then
            TabControl1.SelectedTab = TabPage3
            Principal.Mensaje("Ingrese un Beneficiario", WinPopup1)
            aceptar = False
            TextBox26.Focus()
            Exit Sub
        End If

        If TextBox28.Text.Trim = "" Then
            TabControl1.SelectedTab = TabPage3
            Principal.Mensaje("Ingrese un Vencimiento", WinPopup1)
            aceptar = False
            TextBox28.Focus()
            Exit Sub
        End If

        ' The inputs are copied into form fields before LimpiarCheque clears the boxes.
        ' MakeDatasetCheque reads only these fields.
        codBanco = TextBox30.Tag
        Banco = Label67.Text.Trim
        Cuenta = TextBox29.Text.Trim
        CodTipoDebito = TextBox13.Tag
        NumTipoDebito = TextBox13.Text.Trim
        CodTipoCheque = TextBox19.Tag
        NumTipoCheque = TextBox19.Text.Trim
        Cheque = TextBox27.Text.Trim
        ' CodDebito must be copied here, because LimpiarCheque resets it to 0.
        CodigoDebito = CodDebito
        Dim i As Integer
        ' A cheque counts as a duplicate when both CodBanco and Numero match an existing row. The
        ' account is not compared.
        For i = 0 To dtCheque.Rows.Count - 1
            If modificarCheque Then
                ' When editing, the row whose Linea equals the LIN of the detFormaPago row at
                ' index lineaPago is skipped, so a cheque never clashes with itself.
                If detFormaPago.Rows(lineaPago)("LIN") <> dtCheque.Rows(i)("Linea") Then
                    If codBanco = dtCheque.Rows(i)("CodBanco") Then
                        If Cheque = dtCheque.Rows(i)("Numero") Then
                            TabControl1.SelectedTab = TabPage3
                            Principal.Mensaje("Ya ha ingresado este Cheque", WinPopup1)
                            aceptar = False
                            TextBox27.Focus()
                            Exit Sub
                        End If
                    End If
                End If
            Else
                If codBanco = dtCheque.Rows(i)("CodBanco") Then
                    If Cheque = dtCheque.Rows(i)("Numero") Then
                        TabControl1.SelectedTab = TabPage3
                        Principal.Mensaje("Ya ha ingresado este Cheque", WinPopup1)
                        aceptar = False
                        TextBox27.Focus()
                        Exit Sub
                    End If
                End If
            End If
        Next
        Beneficiario = TextBox26.Text.Trim
        Fecha = TextBox28.Text.Trim
        ' Clearing comes before saving. This is safe because every value is already in the fields.
        ' Styling and redrawing must follow MakeDatasetCheque.
        LimpiarCheque()
        MakeDatasetCheque()
        MakeStyleCheque()
        MostrarDataGridFormaPago()

    End Sub
    ''' <summary>
    ''' Resets every cheque input and its description labels, together with the CodDebito field.
    ''' </summary>
    Public Sub LimpiarCheque()
        TextBox30.Text = "" 'codigo banco
        TextBox27.Text = "" 'nummero cheque
        TextBox26.Text = "" 'beneficiario
        TextBox28.Text = "" ' vencimiento
        TextBox29.Text = "" 'cuenta
        TextBox13.Text = "" 'cod tipo movimiento
        TextBox19.Text = "" 'cod tipo  cheque
        Label50.Text = "" 'desmoneda
        ' Resets the account currency code stored by TextBox29_Validated.
        Label50.Tag = "0"
        Label51.Text = "" 'des Tipo Movimiento
        Label64.Text = ""
        CodDebito = 0
        Label67.Text = "" 'nombre Banco
    End Sub
    Public Sub LimpiarTarjeta()
        TextBox32.Text = "" 'codigo tarjeta
        TextBox31.Text = "" 'numero de tajeta
        Label68.Text = ""
    End Sub
    Public Sub LimpiarNotaCredito()
        TextBox33.Text = "" 'monto
    End Sub
    ''' <summary>
    ''' Rebuilds dtCheque from the stored cheques of the purchase whose number is in TextBox1. An
    ''' empty number becomes 0 through Val.
    ''' </summary>
    Private Sub CargarCheque()
        Dim dt As DataTable = sentCompras.DsRecorrerCheque(Val(TextBox1.Text))
        dtCheque.Rows.Clear()
        Try
            Dim i As Integer
            For i = 0 To dt.Rows.Count - 1
                ' CODPAGO becomes lineaPago, which MakeDatasetCheque uses as the Linea key of the
                ' new row.
                lineaPago = dt.Rows(i)("CODPAGO")
                codBanco = dt.Rows(i)("CODBANCO")
                Banco = dt.Rows(i)("DESBANCO")
                Cuenta = dt.Rows(i)("NUMCUENTA")
                CodTipoDebito = dt.Rows(i)("CODTIPODEBITO")
                NumTipoDebito = dt.Rows(i)("NUMTIPODEBITO")
                CodTipoCheque = dt.Rows(i)("CODTIPOCHEQUE")
                NumTipoCheque = dt.Rows(i)("NUMTIPOCHEQUE")
                Cheque = dt.Rows(i)("NUMCHEQUE")
                Beneficiario = dt.Rows(i)("BENEFICIARIO")
                Fecha = dt.Rows(i)("VENCIMIENTO")
                CodigoDebito = dt.Rows(i)("CODDEBITO")
                ' Appends one row per record only while modificarCheque is False. Otherwise
                ' MakeDatasetCheque tries to update an existing row instead.
                MakeDatasetCheque()
            Next
        Catch ex As Exception
            MsgBox(ex.ToString)
        Finally
            ' Runs even after an error, so the grid always shows whatever rows were loaded before
            ' the failure.
            MakeStyleCheque()
            MostrarDataGridFormaPago()
        End Try
    End Sub
    ''' <summary>
    ''' Creates an empty dtCheque with Linea as its primary key. The codes are kept beside their
    ''' display text so that rows can be edited and compared.
    ''' </summary>
    Private Sub MakeTableCheque()
        ' The table name must be "dtCheque", because MakeStyleCheque maps its grid style by that
        ' name.
        dtCheque = New System.Data.DataTable("dtCheque")
        dtCheque.Clear()
        Dim pk(1) As DataColumn

        ' These local column variables shadow the form fields of the same names, but only inside
        ' this method.
        Dim Linea As New System.Data.DataColumn("Linea", GetType(System.Int32))
        Dim ColCodBanco As New System.Data.DataColumn("CodBanco", GetType(System.Int32))
        Dim Banco As New System.Data.DataColumn("Banco", GetType(System.String))
        Dim Cuenta As New System.Data.DataColumn("Cuenta", GetType(System.String))
        Dim CodTipoDebito As New System.Data.DataColumn("CodTipoDebito", GetType(System.Int32))
        Dim NumTipoDebito As New System.Data.DataColumn("NumTipoDebito", GetType(System.String))
        Dim CodTipoCheque As New System.Data.DataColumn("CodTipoCheque", GetType(System.Int32))
        Dim NumTipoCheque As New System.Data.DataColumn("NumTipoCheque", GetType(System.String))
        Dim Numero As New System.Data.DataColumn("Numero", GetType(System.String))
        Dim Beneficiario As New System.Data.DataColumn("Beneficiario", GetType(System.String))
        Dim Vencimiento As New System.Data.DataColumn("Vencimiento", GetType(System.String))
        Dim CodDebito As New System.Data.DataColumn("CodDebito", GetType(System.Int32))

        dtCheque.Columns.Add(Linea)
        pk(0) = Linea
        ' The key lets SeleccionaCheque use Rows.Find. It also makes Linea non-null and unique, so
        ' adding a duplicate or missing Linea throws.
        dtCheque.PrimaryKey = pk
        dtCheque.Columns.Add(ColCodBanco)
        dtCheque.Columns.Add(Banco)
        dtCheque.Columns.Add(Cuenta)
        dtCheque.Columns.Add(CodTipoDebito)
        dtCheque.Columns.Add(NumTipoDebito)
        dtCheque.Columns.Add(CodTipoCheque)
        dtCheque.Columns.Add(NumTipoCheque)
        dtCheque.Columns.Add(Numero)
        dtCheque.Columns.Add(Beneficiario)
        dtCheque.Columns.Add(Vencimiento)
        dtCheque.Columns.Add(CodDebito)
    End Sub
    ''' <summary>
    ''' Writes the current cheque fields into dtCheque. In edit mode it updates the matching row;
    ''' otherwise it appends a new one.
    ''' </summary>
    Private Sub MakeDatasetCheque()
        If modificarCheque Then
            Dim i As Integer
            For i = 0 To dtCheque.Rows.Count - 1
                ' In edit mode lineaPago is a row index into detFormaPago, and that row's LIN
                ' selects the cheque. In append mode, lineaPago is itself the Linea value.
                If detFormaPago.Rows(lineaPago)("LIN") = dtCheque.Rows(i)("Linea") Then
                    dtCheque.Rows(i)("CodBanco") = codBanco
                    dtCheque.Rows(i)("Banco") = Banco
                    dtCheque.Rows(i)("Cuenta") = Cuenta
                    dtCheque.Rows(i)("CodTipoDebito") = CodTipoDebito
                    dtCheque.Rows(i)("NumTipoDebito") = NumTipoDebito
                    dtCheque.Rows(i)("CodTipoCheque") = CodTipoCheque
                    dtCheque.Rows(i)("NumTipoCheque") = NumTipoCheque
                    dtCheque.Rows(i)("Numero") = Cheque
                    dtCheque.Rows(i)("Beneficiario") = Beneficiario
                    dtCheque.Rows(i)("Vencimiento") = Fecha
                    dtCheque.Rows(i)("CodDebito") = CodigoDebito
                    ' Stops after the first match. If no row matches, nothing changes and no error
                    ' is raised.
                    Exit Sub
                End If
            Next
        Else
            Dim fila As DataRow
            Dim i As Integer
            ' With 2 existing rows, i is 3, and after the Add the new row sits at index i - 1 = 2.
            i = dtCheque.Rows.Count + 1
            fila = dtCheque.NewRow
            ' Linea is set before Add because the primary key column rejects a null value.
            fila("Linea") = lineaPago
            dtCheque.Rows.Add(fila)
            dtCheque.Rows(i - 1)("Linea") = lineaPago
            dtCheque.Rows(i - 1)("CodBanco") = codBanco
            dtCheque.Rows(i - 1)("Banco") = Banco
            dtCheque.Rows(i - 1)("Cuenta") = Cuenta
            dtCheque.Rows(i - 1)("CodTipoDebito") = CodTipoDebito
            dtCheque.Rows(i - 1)("NumTipoDebito") = NumTipoDebito
            dtCheque.Rows(i - 1)("CodTipoCheque") = CodTipoCheque
            dtCheque.Rows(i - 1)("NumTipoCheque") = NumTipoCheque
            dtCheque.Rows(i - 1)("Numero") = Cheque
            dtCheque.Rows(i - 1)("Beneficiario") = Beneficiario
            dtCheque.Rows(i - 1)("Vencimiento") = Fecha
            dtCheque.Rows(i - 1)("CodDebito") = CodigoDebito
        End If
    End Sub
    ''' <summary>
    ''' Builds the read-only grid layout. Only the listed columns are shown, so the code columns
    ''' CodBanco, CodTipoDebito, CodTipoCheque and CodDebito stay hidden.
    ''' </summary>
    Private Sub MakeStyleCheque()
        Dim DefaultTableStyleD As New DataGridTableStyle
        Dim RepoTextColumn As DataGridTextBoxColumn
        DefaultTableStyleD.MappingName = "dtCheque"
        DefaultTableStyleD.AlternatingBackColor = Color.LightGray

        RepoTextColumn = New DataGridTextBoxColumn
        RepoTextColumn.MappingName = "Linea"
        RepoTextColumn.HeaderText = "Linea"
        ' Width 0 keeps the Linea key in the style while hiding it.
        RepoTextColumn.Width = 0
        DefaultTableStyleD.GridColumnStyles.Add(RepoTextColumn)

        RepoTextColumn = New DataGridTextBoxColumn
        RepoTextColumn.MappingName = "Banco"
        RepoTextColumn.HeaderText = "Banco"
        RepoTextColumn.Width = 150
        DefaultTableStyleD.GridColumnStyles.Add(RepoTextColumn)

        RepoTextColumn = New DataGridTextBoxColumn
        RepoTextColumn.MappingName = "Cuenta"
        RepoTextColumn.HeaderText = "Cuenta"
        RepoTextColumn.Width = 100
        DefaultTableStyleD.GridColumnStyles.Add(RepoTextColumn)

        RepoTextColumn = New DataGridTextBoxColumn
        RepoTextColumn.MappingName = "NumTipoDebito"
        RepoTextColumn.HeaderText = "Tipo Movimiento"
        RepoTextColumn.Width = 80
        DefaultTableStyleD.GridColumnStyles.Add(RepoTextColumn)

        RepoTextColumn = New DataGridTextBoxColumn
        RepoTextColumn.MappingName = "NumTipoCheque"
        RepoTextColumn.HeaderText = "Tipo Cheque"
        RepoTextColumn.Width = 80
        DefaultTableStyleD.GridColumnStyles.Add(RepoTextColumn)

        RepoTextColumn = New DataGridTextBoxColumn
        RepoTextColumn.MappingName = "Numero"
        RepoTextColumn.HeaderText = "Numero"
        RepoTextColumn.Width = 100
        DefaultTableStyleD.GridColumnStyles.Add(RepoTextColumn)

        RepoTextColumn = New DataGridTextBoxColumn
        RepoTextColumn.MappingName = "Beneficiario"
        RepoTextColumn.HeaderText = "Beneficiario"
        RepoTextColumn.Width = 200
        DefaultTableStyleD.GridColumnStyles.Add(RepoTextColumn)

        RepoTextColumn = New DataGridTextBoxColumn
        RepoTextColumn.MappingName = "Vencimiento"
        RepoTextColumn.HeaderText = "Vencimiento"
        RepoTextColumn.Width = 80
        DefaultTableStyleD.GridColumnStyles.Add(RepoTextColumn)

        DefaultTableStyleD.SelectionBackColor = Color.PaleGreen

        dgCheque.ReadOnly = True

        ' The old style is cleared first, because the grid will not hold two styles with the same
        ' mapping name.
        dgCheque.TableStyles.Clear()
        dgCheque.TableStyles.Add(DefaultTableStyleD)
    End Sub
    ''' <summary>
    ''' Deletes the cheque linked to the detFormaPago row at index lineaPago, then leaves edit mode.
    ''' </summary>
    Private Sub EliminaCheque()
        Dim check As Integer
        check = detFormaPago.Rows(lineaPago)("LIN")
        Dim i As Integer
        For i = 0 To dtCheque.Rows.Count - 1
            If dtCheque.Rows(i)("Linea") = check Then
                ' Deleting can shrink Rows, so the loop exits at once instead of reading past the
                ' end.
                dtCheque.Rows(i).Delete()
                Exit For
            End If
        Next
        ' Later calls to AgregarCheque and MakeDatasetCheque then treat the next cheque as new.
        modificarCheque = False
    End Sub
    ''' <summary>
    ''' Fills the cheque inputs from the dtCheque row linked to the detFormaPago row at index
    ''' lineaPago, so the cheque can be edited.
    ''' </summary>
    Private Sub SeleccionaCheque()
        ' If no cheque has that Linea, Find returns Nothing and the first row access below throws.
        Dim row As DataRow = dtCheque.Rows.Find(detFormaPago.Rows(lineaPago)("LIN"))
        TextBox30.Tag = row("CodBanco") 'CODBANCO
        ' Bank number, account description and type descriptions are looked up again from the
        ' database, since dtCheque stores only codes and some text.
        TextBox30.Text = Principal.funcion.Descripcion_Tabla("NUMBANCO", "BANCO", "CODBANCO", TextBox30.Tag, Principal.EmpCodigo) 'NUMMBANCO
        Label67.Text = row("Banco") 'DESBANCO
        TextBox29.Text = row("Cuenta") 'NUMCUENTA
        ' The account number is placed inside a quoted SQL fragment, so each single quote is
        ' doubled.
        Label50.Text = Principal.funcion.Descripcion_Tabla("DESCRIPCION", "CUENTABANCARIA", "NUMCUENTA = '" & Replace(TextBox29.Text.Trim, "'", "''") & "' AND CODBANCO", TextBox30.Tag, Principal.EmpCodigo)   ''DESMONEDA CUENTABANCARIA
        TextBox13.Tag = row("CodTipoDebito") 'CODTIPODEBITO
        TextBox13.Text = row("NumTipoDebito") 'NUMMTIPODEBITO
        Label51.Text = Principal.funcion.Descripcion_Tabla("DESTIPODEBITO", "TIPODEBITO", "CODTIPODEBITO", TextBox13.Tag, Principal.EmpCodigo)   '' DESCRIPCION TIPODEBITO
        TextBox19.Tag = row("CodTipoCheque") '' CODTIPOCHEQUE
        TextBox19.Text = row("NumTipoCheque") ''NUMTIPOCHEQUE
        Label64.Text = Principal.funcion.Descripcion_Tabla("DESTIPOCHEQUE", "TIPOCHEQUE", "CODTIPOCHEQUE", TextBox19.Tag, Principal.EmpCodigo)  ' 'DESTIPOCHEQUE TIPOCHEQUE
        TextBox27.Text = row("Numero") 'NUMCHEQUE CHEQUE
        TextBox26.Text = row("Beneficiario") 'BENEFICIARIO
        TextBox28.Text = row("Vencimiento") 'VENCIMIENTO
    End Sub
#End Region
#Region "Detalle Factura Pago Tarjeta"
    ''' <summary>
    ''' Rebuilds dtTarjeta from the stored card payments of the purchase in TextBox1, the same way
    ''' CargarCheque does. Each record passes through form fields into MakeDatasetTarjeta.
    ''' </summary>
    Private Sub CargarTarjeta()
        Dim dt As DataTable = sentCompras.DsRecorrerTarjeta(Val(TextBox1.Text))
        dtTarjeta.Rows.Clear()
        Try
            Dim i As Integer
            For i = 0 To dt.Rows.Count - 1
                lineaPago = dt.Rows(i)("CODPAGO")
                CodTarjeta = dt.Rows(i)("CODTARJETA")
                TipoTarjeta = dt.Rows(i)("DESTARJETA")
                Tarjeta = dt.Rows(i)("NUMTARJETA")
                MakeDatasetTarjeta()
            Next
        Catch ex As Exception
            MsgBox(ex.ToString)
        Finally
            ' Runs even after an error, so the card grid is always restyled and redrawn.
            MakeStyleTarjeta()
            MostrarDataGridFormaPago()
        End Try
    End Sub
#End Region

End Class
End Namespace

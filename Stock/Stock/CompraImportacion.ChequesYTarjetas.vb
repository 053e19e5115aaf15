' Handles the payment part of the import purchase form: the exchange rate and decimal places for
' the payment currency, and the cheque and card lines, each kept in an in-memory DataTable keyed
' by payment line and shown in its own read-only DataGrid. A cheque goes through validation in
' AgregarCheque, is copied into form-level fields, and is then written by MakeDatasetCheque,
' styled and shown. CargarCheque and CargarTarjeta fill those same fields row by row from stored
' data and call the same routines. modificarCheque and modificarTarjeta decide whether the row for
' the current detFormaPago line is updated or a new row is appended, and MakeTable* must run first
' because it replaces the tables.
Imports vb = Microsoft.VisualBasic
Imports CrystalDecisions.CrystalReports.Engine
Imports CrystalDecisions.Shared
Imports MetroFramework
Imports Stock.BD
Imports Stock.Funcion
Imports Stock.Numalet
Imports Stock.ConversionMonedaTexto


Namespace Stock
Partial Public Class CompraImportacion
    Inherits System.Windows.Forms.Form

    Private Sub MonedaCotizacionPago()

        Try
            Dim dset As New DataSet

            ' The exchange rate is requested for the company, the currency held in TextBox24.Tag
            ' and the date in Fecha1.
            dset = funcion.Moneda_Cotizacion(EmpCodigo, TextBox24.Tag, Fecha1.FechaCadena)

            TxtMoneda36.DataBindings.Clear()
            TxtMoneda34.DataBindings.Clear()

            ' Adding a Text binding copies the current row's rate into the control at once, and
            ' clearing the bindings right after leaves that value in place without tying the box
            ' to the DataSet, so later typing never writes back into it.
            TxtMoneda36.DataBindings.Add(New Binding("Text", dset, "Table.Cotizacion1Compra"))
            TxtMoneda34.DataBindings.Add(New Binding("Text", dset, "Table.Cotizacion2Compra"))

            TxtMoneda36.DataBindings.Clear()
            TxtMoneda34.DataBindings.Clear()

            DecimalCotizacion()

            TxtMoneda36.TextoSQL(TxtMoneda36.Text)
            TxtMoneda34.TextoSQL(TxtMoneda34.Text)

        Catch ex As Exception
            ' On any failure both rates are blanked, so the check in Finally treats an error the
            ' same as a missing rate.
            TxtMoneda36.Text = ""
            TxtMoneda34.Text = ""

        Finally

            ' This runs on both success and failure, and an empty first rate is taken to mean no
            ' rate exists for the date, which prompts the user to enter one.
            If TxtMoneda36.Text.Length = 0 Then
                Principal.Mensaje("No existe una cotización cargada para la fecha " & Fecha1.FechaCadena & " , por favor ingrese una", WinPopup1)
            End If

        End Try

    End Sub

    Private Sub DecimalMonedaPago()

        ' Only two cases exist: if the DECIMALES value that funcion.Descripcion_Tabla returns for
        ' this currency in MONEDA is 0, amounts are whole numbers. Any other value selects
        ' CANDECIMALESIMPORTE rather than the stored count, so a currency storing 3 still gets
        ' CANDECIMALESIMPORTE.
        If funcion.Descripcion_Tabla("DECIMALES", "MONEDA", "NUMMONEDA", Moneda, EmpCodigo) = 0 Then
            canDecimalesFormaPago = 0
        Else
            canDecimalesFormaPago = CANDECIMALESIMPORTE
        End If

        ' The payment amount box and TxtMoneda32 get the same precision, so both show amounts in
        ' the same format.
        importeFormaPago.TxtMonedaDecimales = canDecimalesFormaPago
        TxtMoneda32.TxtMonedaDecimales = canDecimalesFormaPago

    End Sub

    Private Sub cmdAceptaFormaPago_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        AgregarDetalleFormaPago()
    End Sub

    Private Sub cmdEliminaFormaPago_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        EliminarDetalleFormaPago()
    End Sub

#Region "CHEQUE"

    Private Sub MostrarDataGridFormaPago()

        Try

            ' All four grids are unbound first, and only the grid for the selected tab is bound
            ' again below, so at most one grid shows data at a time.
            dgFormaPago.DataSource = Nothing
            dgCheque.DataSource = Nothing
            dgTarjeta.DataSource = Nothing
            dgNotaCredito.DataSource = Nothing

            Select Case TabControl1.SelectedIndex
                Case 0
                    If detFormaPago.Rows.Count <> 0 Then
                        dgFormaPago.DataSource = detFormaPago
                        ' The current cell is set to the last row, which is the line just appended
                        ' by MakeDataset*, so it is the one highlighted. With 3 rows, row index 2
                        ' is selected.
                        Dim row As Integer = detFormaPago.Rows.Count - 1
                        Dim cell As DataGridCell = New DataGridCell(row, 0)
                        dgFormaPago.CurrentCell = cell
                    Else
                        ' An empty table is left unbound and its style cleared, so the grid shows
                        ' nothing rather than an empty header.
                        dgFormaPago.TableStyles.Clear()
                        dgFormaPago.DataSource = Nothing
                    End If
                Case 1
                    If dtCheque.Rows.Count <> 0 Then
                        dgCheque.DataSource = dtCheque
                        Dim row As Integer = dtCheque.Rows.Count - 1
                        Dim cell As DataGridCell = New DataGridCell(row, 0)
                        dgCheque.CurrentCell = cell
                    Else
                        dgCheque.TableStyles.Clear()
                        dgCheque.DataSource = Nothing
                    End If
                Case 2
                    If dtTarjeta.Rows.Count <> 0 Then
                        dgTarjeta.DataSource = dtTarjeta
                        Dim row As Integer = dtTarjeta.Rows.Count - 1
                        Dim cell As DataGridCell = New DataGridCell(row, 0)
                        dgTarjeta.CurrentCell = cell
                    Else
                        dgTarjeta.TableStyles.Clear()
                        dgTarjeta.DataSource = Nothing
                    End If
                Case 3
                    If dtNotaCredito.Rows.Count <> 0 Then
                        dgNotaCredito.DataSource = dtNotaCredito
                        Dim row As Integer = dtNotaCredito.Rows.Count - 1
                        Dim cell As DataGridCell = New DataGridCell(row, 0)
                        dgNotaCredito.CurrentCell = cell
                    Else
                        dgNotaCredito.TableStyles.Clear()
                        dgNotaCredito.DataSource = Nothing
                    End If
            End Select

            ' With no purchase number in TextBox1, focus goes to the first entry field of the open
            ' tab (0 forms of payment, 1 cheque, 2 card, 3 credit note). Otherwise it goes to the
            ' accept button.
            If TextBox1.Text = "" Then
                Select Case TabControl1.SelectedIndex
                    Case 0 : TextBox5.Focus()
                    Case 1 : TextBox30.Focus()
                    Case 2 : TextBox32.Focus()
                    Case 3 : TextBox33.Focus()
                End Select
            Else
                btAceptarFp.Focus()
            End If

        Catch ex As Exception

        Finally

        End Try

    End Sub

    Private Sub AgregarCheque()
        Dim a As Integer
        ' Required fields are checked in a fixed order. The first empty one brings up the cheque
        ' tab, shows its message, sets aceptar to False and focuses that field, so only one
        ' problem is reported per attempt.
        If TextBox30.Text.Trim = "" Then
            TabControl1.SelectedTab = TabPage3
            Principal.Mensaje("Ingrese un Banco", WinPopup1)
            aceptar = False : TextBox30.Focus()
            Exit Sub
        End If
        If TextBox29.Text.Trim = "" Then
            TabControl1.SelectedTab = TabPage3
            Principal.Mensaje("Ingrese una Cuenta", WinPopup1)
            aceptar = False : TextBox29.Focus()
            Exit Sub
        End If
        If TextBox13.Text.Trim = "" Then
            TabControl1.SelectedTab = TabPage3
            Principal.Mensaje("Ingrese un Tipo de Movimiento", WinPopup1)
            aceptar = False : TextBox13.Focus()
            Exit Sub
        End If
        If TextBox19.Text.Trim = "" Then
            TabControl1.SelectedTab = TabPage3
            Principal.Mensaje("Ingrese un Tipo de Cheque", WinPopup1)
            aceptar = False : TextBox19.Focus()
            Exit Sub
        End If
        If TextBox27.Text.Trim = "" Then
            TabControl1.SelectedTab = TabPage3
            Principal.Mensaje("Ingrese un Numero", WinPopup1)
            aceptar = False : TextBox27.Focus()
            Exit Sub
        End If
        If TextBox26.Text.Trim = "" Then
            TabControl1.SelectedTab = TabPage3
            Principal.Mensaje("Ingrese un Beneficiario", WinPopup1)
            aceptar = False : TextBox26.Focus()
            Exit Sub
        End If
        If TextBox28.Text.Trim = "" Then
            TabControl1.SelectedTab = TabPage3
            Principal.Mensaje("Ingrese un Vencimiento", WinPopup1)
            aceptar = False : TextBox28.Focus()
            Exit Sub
        End If
        ' The inputs are copied into form-level fields because MakeDatasetCheque reads these
        ' fields, not the controls. CodigoDebito must be taken from CodDebito and Banco from
        ' Label67 here, before LimpiarCheque resets them to 0 and "".
        codBanco = TextBox30.Tag
        Banco = Label67.Text.Trim
        Cuenta = TextBox29.Text.Trim
        CodTipoDebito = TextBox13.Tag
        NumTipoDebito = TextBox13.Text.Trim
        CodTipoCheque = TextBox19.Tag
        NumTipoCheque = TextBox19.Text.Trim
        Cheque = TextBox27.Text.Trim
        CodigoDebito = CodDebito
        ' A cheque counts as a duplicate when both bank code and number match an existing row.
        ' When editing, the row whose Linea equals the LIN of detFormaPago row lineaPago is
        ' skipped, so a cheque being edited does not clash with itself.
        For a = 0 To dtCheque.Rows.Count - 1
            If modificarCheque = True Then
                If detFormaPago.Rows(lineaPago)("LIN") <> dtCheque.Rows(a)("Linea") Then
                    If codBanco = dtCheque.Rows(a)("CodBanco") Then
                        If Cheque = dtCheque.Rows(a)("Numero") Then
                            TabControl1.SelectedTab = TabPage3
                            Principal.Mensaje("Ya ha ingresado este Cheque", WinPopup1)
                            aceptar = False : TextBox27.Focus()
                            Exit Sub
                        End If
                    End If
                End If
            Else
                If codBanco = dtCheque.Rows(a)("CodBanco") Then
                    If Cheque = dtCheque.Rows(a)("Numero") Then
                        TabControl1.SelectedTab = TabPage3
                        Principal.Mensaje("Ya ha ingresado este Cheque", WinPopup1)
                        aceptar = False : TextBox27.Focus()
                        Exit Sub
                    End If
                End If
            End If
        Next
        Beneficiario = TextBox26.Text.Trim
        Fecha = TextBox28.Text.Trim

        ' The inputs are cleared before the row is written. This is safe only because every value
        ' was already copied into the fields above.
        LimpiarCheque()

        MakeDatasetCheque()
        MakeStyleCheque()
        MostrarDataGridFormaPago()
    End Sub

    Sub LimpiarCheque()
        TextBox30.Text = ""
        TextBox27.Text = ""
        TextBox26.Text = ""
        TextBox28.Text = ""
        TextBox29.Text = ""
        TextBox13.Text = ""
        TextBox19.Text = ""
        Label50.Text = "" : Label50.Tag = "0"
        Label51.Text = ""
        Label64.Text = ""
        CodDebito = 0
        Label67.Text = ""
    End Sub

    Sub LimpiarTarjeta()
        TextBox32.Text = ""
        TextBox31.Text = ""
        Label68.Text = ""
    End Sub

    Sub LimpiarNotaCredito()
        TextBox33.Text = ""
    End Sub

    Private Sub CargarCheque()

        ' Val turns a non-numeric or empty purchase number into 0, and that value is passed to
        ' DsRecorrerCheque.
        Dim DSaux As DataTable = sentComprasImportacion.DsRecorrerCheque(Val(TextBox1.Text))
        Dim P As Integer

        dtCheque.Rows.Clear()

        Try
            For P = 0 To DSaux.Rows.Count - 1
                ' Each stored record is loaded into the same fields that AgregarCheque fills, with
                ' CODPAGO as lineaPago. When modificarCheque is False, MakeDatasetCheque therefore
                ' appends one row per record, with Linea equal to that CODPAGO.
                lineaPago = DSaux.Rows(P)("CODPAGO")
                codBanco = DSaux.Rows(P)("CODBANCO")
                Banco = DSaux.Rows(P)("DESBANCO")
                Cuenta = DSaux.Rows(P)("NUMCUENTA")
                CodTipoDebito = DSaux.Rows(P)("CODTIPODEBITO")
                NumTipoDebito = DSaux.Rows(P)("NUMTIPODEBITO")
                CodTipoCheque = DSaux.Rows(P)("CODTIPOCHEQUE")
                NumTipoCheque = DSaux.Rows(P)("NUMTIPOCHEQUE")
                Cheque = DSaux.Rows(P)("NUMCHEQUE")
                Beneficiario = DSaux.Rows(P)("BENEFICIARIO")
                Fecha = DSaux.Rows(P)("VENCIMIENTO")
                CodigoDebito = DSaux.Rows(P)("CODDEBITO")
                MakeDatasetCheque()
            Next P
        Catch ex As Exception
            ' An error stops the loop but keeps the rows already added, and Finally still styles
            ' and shows the grid, so a partial list can appear after the message.
            MsgBox(ex.ToString)
        Finally
            MakeStyleCheque()
            MostrarDataGridFormaPago()
        End Try

    End Sub

    Private Sub MakeTableCheque()
        ' The table name must match the MappingName set in MakeStyleCheque, or the DataGrid
        ' ignores that style and shows every column.
        dtCheque = New DataTable("dtCheque")
        dtCheque.Clear()

        Dim Clave(1) As DataColumn

        Dim LineaColumn As New DataColumn("Linea", GetType(Integer))
        Dim CodBancoColumn As New DataColumn("CodBanco", GetType(Integer))
        Dim BancoColumn As New DataColumn("Banco", GetType(String))
        Dim CuentaColumn As New DataColumn("Cuenta", GetType(String))
        Dim CodTipoDebitoColumn As New DataColumn("CodTipoDebito", GetType(Integer))
        Dim NumTipoDebitoColumn As New DataColumn("NumTipoDebito", GetType(String))
        Dim CodTipoChequeColumn As New DataColumn("CodTipoCheque", GetType(Integer))
        Dim NumTipoChequeColumn As New DataColumn("NumTipoCheque", GetType(String))
        Dim NumeroColumn As New DataColumn("Numero", GetType(String))
        Dim BeneficiarioColumn As New DataColumn("Beneficiario", GetType(String))
        Dim VencimientoColumn As New DataColumn("Vencimiento", GetType(String))
        Dim CodDebitoColumn As New DataColumn("CodDebito", GetType(Integer))

        dtCheque.Columns.Add(LineaColumn)
        ' Linea is the primary key, so each payment line holds at most one cheque, Rows.Find in
        ' SeleccionaCheque can look a cheque up by line, and adding a second row with the same
        ' Linea raises a constraint error.
        Clave(0) = LineaColumn
        dtCheque.PrimaryKey = Clave

        dtCheque.Columns.Add(CodBancoColumn)
        dtCheque.Columns.Add(BancoColumn)
        dtCheque.Columns.Add(CuentaColumn)
        dtCheque.Columns.Add(CodTipoDebitoColumn)
        dtCheque.Columns.Add(NumTipoDebitoColumn)
        dtCheque.Columns.Add(CodTipoChequeColumn)
        dtCheque.Columns.Add(NumTipoChequeColumn)
        dtCheque.Columns.Add(NumeroColumn)
        dtCheque.Columns.Add(BeneficiarioColumn)
        dtCheque.Columns.Add(VencimientoColumn)
        dtCheque.Columns.Add(CodDebitoColumn)

    End Sub

    Private Sub MakeDatasetCheque()

        ' lineaPago means two different things here. When editing, it is a row index into
        ' detFormaPago whose LIN value picks the cheque row. When adding, it is stored directly as
        ' the new row's Linea.
        If modificarCheque = True Then

            Dim y As Integer

            ' Only the first row with a matching line is updated, because the key is unique. If no
            ' row matches, nothing changes and no row is added.
            For y = 0 To dtCheque.Rows.Count - 1
                If detFormaPago.Rows(lineaPago)("LIN") = dtCheque.Rows(y)("Linea") Then
                    dtCheque.Rows(y)("CodBanco") = codBanco
                    dtCheque.Rows(y)("Banco") = Banco
                    dtCheque.Rows(y)("Cuenta") = Cuenta
                    dtCheque.Rows(y)("CodTipoDebito") = CodTipoDebito
                    dtCheque.Rows(y)("NumTipoDebito") = NumTipoDebito
                    dtCheque.Rows(y)("CodTipoCheque") = CodTipoCheque
                    dtCheque.Rows(y)("NumTipoCheque") = NumTipoCheque
                    dtCheque.Rows(y)("Numero") = Cheque
                    dtCheque.Rows(y)("Beneficiario") = Beneficiario
                    dtCheque.Rows(y)("Vencimiento") = Fecha
                    dtCheque.Rows(y)("CodDebito") = CodigoDebito
                    Exit For
                End If
            Next
        Else

            Dim newrowDC As DataRow
            Dim cuantos As Integer = dtCheque.Rows.Count + 1

            newrowDC = dtCheque.NewRow
            ' Linea is set before Rows.Add because the primary key column cannot be null when the
            ' row joins the table.
            newrowDC("Linea") = lineaPago
            dtCheque.Rows.Add(newrowDC)
            ' Rows.Add appends at the end, so index cuantos - 1 is the new row. With 2 existing
            ' rows, cuantos is 3 and the row is written at index 2.
            dtCheque.Rows(cuantos - 1)("Linea") = lineaPago
            dtCheque.Rows(cuantos - 1)("CodBanco") = codBanco
            dtCheque.Rows(cuantos - 1)("Banco") = Banco
            dtCheque.Rows(cuantos - 1)("Cuenta") = Cuenta
            dtCheque.Rows(cuantos - 1)("CodTipoDebito") = CodTipoDebito
            dtCheque.Rows(cuantos - 1)("NumTipoDebito") = NumTipoDebito
            dtCheque.Rows(cuantos - 1)("CodTipoCheque") = CodTipoCheque
            dtCheque.Rows(cuantos - 1)("NumTipoCheque") = NumTipoCheque
            dtCheque.Rows(cuantos - 1)("Numero") = Cheque
            dtCheque.Rows(cuantos - 1)("Beneficiario") = Beneficiario
            dtCheque.Rows(cuantos - 1)("Vencimiento") = Fecha
            dtCheque.Rows(cuantos - 1)("CodDebito") = CodigoDebito


        End If
    End Sub

    Private Sub MakeStyleCheque()

        Dim MyTableStyle As New DataGridTableStyle
        Dim MyColumnStyle As DataGridTextBoxColumn
        MyTableStyle.MappingName = "dtCheque"
        MyTableStyle.AlternatingBackColor = Color.LightGray

        MyColumnStyle = New DataGridTextBoxColumn
        MyColumnStyle.MappingName = "Linea"
        MyColumnStyle.HeaderText = "Linea"
        ' A width of 0 keeps the key column in the style but hides it. The code columns are not
        ' styled at all, so they stay in the table but do not appear.
        MyColumnStyle.Width = 0
        MyTableStyle.GridColumnStyles.Add(MyColumnStyle)

        MyColumnStyle = New DataGridTextBoxColumn
        MyColumnStyle.MappingName = "Banco"
        MyColumnStyle.HeaderText = "Banco"
        MyColumnStyle.Width = 150
        MyTableStyle.GridColumnStyles.Add(MyColumnStyle)

        MyColumnStyle = New DataGridTextBoxColumn
        MyColumnStyle.MappingName = "Cuenta"
        MyColumnStyle.HeaderText = "Cuenta"
        MyColumnStyle.Width = 100
        MyTableStyle.GridColumnStyles.Add(MyColumnStyle)

        MyColumnStyle = New DataGridTextBoxColumn
        MyColumnStyle.MappingName = "NumTipoDebito"
        MyColumnStyle.HeaderText = "Tipo Movimiento"
        MyColumnStyle.Width = 80
        MyTableStyle.GridColumnStyles.Add(MyColumnStyle)

        MyColumnStyle = New DataGridTextBoxColumn
        MyColumnStyle.MappingName = "NumTipoCheque"
        MyColumnStyle.HeaderText = "Tipo Cheque"
        MyColumnStyle.Width = 80
        MyTableStyle.GridColumnStyles.Add(MyColumnStyle)

        MyColumnStyle = New DataGridTextBoxColumn
        MyColumnStyle.MappingName = "Numero"
        MyColumnStyle.HeaderText = "Numero"
        MyColumnStyle.Width = 100
        MyTableStyle.GridColumnStyles.Add(MyColumnStyle)

        MyColumnStyle = New DataGridTextBoxColumn
        MyColumnStyle.MappingName = "Beneficiario"
        MyColumnStyle.HeaderText = "Beneficiario"
        MyColumnStyle.Width = 200
        MyTableStyle.GridColumnStyles.Add(MyColumnStyle)

        MyColumnStyle = New DataGridTextBoxColumn
        MyColumnStyle.MappingName = "Vencimiento"
        MyColumnStyle.HeaderText = "Vencimiento"
        MyColumnStyle.Width = 80
        MyTableStyle.GridColumnStyles.Add(MyColumnStyle)

        MyTableStyle.SelectionBackColor = Color.PaleGreen

        dgCheque.ReadOnly = True
        ' The old styles are cleared before adding, so repeated calls leave exactly one style
        ' mapped to dtCheque.
        dgCheque.TableStyles.Clear()
        dgCheque.TableStyles.Add(MyTableStyle)

    End Sub

    Private Sub EliminaCheque()

        ' The cheque is found through the LIN of detFormaPago row lineaPago, the same link used
        ' when editing.
        Dim L As Integer = CInt(detFormaPago.Rows(lineaPago)("LIN"))
        Dim y As Integer

        For y = 0 To dtCheque.Rows.Count - 1
            If dtCheque.Rows(y)("Linea") = L Then
                ' The loop stops right after Delete, so the change in row positions or states does
                ' not affect the rest of the loop.
                dtCheque.Rows(y).Delete()
                Exit For
            End If
        Next

        ' Edit mode is reset, so the next MakeDatasetCheque appends instead of updating.
        modificarCheque = False

    End Sub

    Private Sub SeleccionaCheque()

        Dim RowCheque As DataRow
        ' The lookup uses the primary key. A cheque row must exist for that line, because a
        ' missing one leaves RowCheque as Nothing and the first field access below throws.
        RowCheque = dtCheque.Rows.Find(detFormaPago.Rows(lineaPago)("LIN"))

        TextBox30.Tag = RowCheque("CodBanco")
        ' Codes come from the stored row, while the bank number and the descriptions in the labels
        ' are looked up again through funcion.Descripcion_Tabla. The bank name is the exception:
        ' it comes from the row.
        TextBox30.Text = funcion.Descripcion_Tabla("NUMBANCO", "BANCO", "CODBANCO", TextBox30.Tag, EmpCodigo)
        Label67.Text = RowCheque("Banco")
        TextBox29.Text = RowCheque("Cuenta")
        ' The account number is put inside a quoted condition with its single quotes doubled, so a
        ' quote in the account number cannot break the condition. The bank code from TextBox30.Tag
        ' is passed as the key value.
        Label50.Text = funcion.Descripcion_Tabla("DESCRIPCION", "CUENTABANCARIA", "NUMCUENTA = '" & Replace(TextBox29.Text.Trim, "'", "''") & "' AND CODBANCO", TextBox30.Tag, EmpCodigo)
        TextBox13.Tag = RowCheque("CodTipoDebito")
        TextBox13.Text = RowCheque("NumTipoDebito")
        Label51.Text = funcion.Descripcion_Tabla("DESTIPODEBITO", "TIPODEBITO", "CODTIPODEBITO", TextBox13.Tag, EmpCodigo)
        TextBox19.Tag = RowCheque("CodTipoCheque")
        TextBox19.Text = RowCheque("NumTipoCheque")
        Label64.Text = funcion.Descripcion_Tabla("DESTIPOCHEQUE", "TIPOCHEQUE", "CODTIPOCHEQUE", TextBox19.Tag, EmpCodigo)
        TextBox27.Text = RowCheque("Numero")
        TextBox26.Text = RowCheque("Beneficiario")
        TextBox28.Text = RowCheque("Vencimiento")

    End Sub

#End Region

#Region "TARJETA"

    Private Sub CargarTarjeta()
        ' The card list is loaded the same way as cheques: Val(TextBox1.Text) selects the
        ' purchase, the old rows are cleared, and each record feeds the shared fields before
        ' MakeDatasetTarjeta runs.
        Dim DSaux As DataTable = sentComprasImportacion.DsRecorrerTarjeta(Val(TextBox1.Text))
        Dim P As Integer

        dtTarjeta.Rows.Clear()

        Try

            For P = 0 To DSaux.Rows.Count - 1
                lineaPago = DSaux.Rows(P)("CODPAGO")
                CodTarjeta = DSaux.Rows(P)("CODTARJETA")
                TipoTarjeta = DSaux.Rows(P)("DESTARJETA")
                Tarjeta = DSaux.Rows(P)("NUMTARJETA")
                MakeDatasetTarjeta()
            Next P


        Catch ex As Exception
            ' As with cheques, a failure keeps the card rows added so far, and Finally still
            ' styles and shows the grid.
            MsgBox(ex.ToString)
        Finally
            MakeStyleTarjeta()
            MostrarDataGridFormaPago()
        End Try
    End Sub

    Private Sub MakeTableTarjeta()
        ' The name dtTarjeta must match the MappingName in MakeStyleTarjeta, and the Linea key
        ' allows only one card per payment line.
        dtTarjeta = New DataTable("dtTarjeta")
        dtTarjeta.Clear()

        Dim Clave(1) As DataColumn

        Dim LineaColumn As New DataColumn("Linea", GetType(Integer))
        Dim CodTarjetaColumn As New DataColumn("CodTarjeta", GetType(Integer))
        Dim TipoTarjetaColumn As New DataColumn("TipoTarjeta", GetType(String))
        Dim NumeroColumn As New DataColumn("Numero", GetType(String))

        dtTarjeta.Columns.Add(LineaColumn)
        Clave(0) = LineaColumn
        dtTarjeta.PrimaryKey = Clave
        dtTarjeta.Columns.Add(CodTarjetaColumn)
        dtTarjeta.Columns.Add(TipoTarjetaColumn)
        dtTarjeta.Columns.Add(NumeroColumn)

    End Sub

    Private Sub MakeDatasetTarjeta()

        ' When editing, the target row is the one whose Linea equals the LIN of detFormaPago row
        ' lineaPago. When adding, lineaPago itself becomes the new row's key.
        If modificarTarjeta = True Then

            Dim y As Integer

            For y = 0 To dtTarjeta.Rows.Count - 1
                If detFormaPago.Rows(lineaPago)("LIN") = dtTarjeta.Rows(y)("Linea") Then
                    dtTarjeta.Rows(y)("CodTarjeta") = CodTarjeta
                    dtTarjeta.Rows(y)("TipoTarjeta") = TipoTarjeta
                    dtTarjeta.Rows(y)("Numero") = Tarjeta
                    Exit For
                End If
            Next
        Else

            Dim newrowDT As DataRow
            Dim cuantos As Integer = dtTarjeta.Rows.Count + 1

            newrowDT = dtTarjeta.NewRow
            ' The key is filled before Rows.Add because a null primary key would be rejected. The
            ' new row is then updated at the last index, cuantos - 1.
            newrowDT("Linea") = lineaPago
            dtTarjeta.Rows.Add(newrowDT)
            dtTarjeta.Rows(cuantos - 1)("Linea") = lineaPago
            dtTarjeta.Rows(cuantos - 1)("CodTarjeta") = CodTarjeta
            dtTarjeta.Rows(cuantos - 1)("TipoTarjeta") = TipoTarjeta
            dtTarjeta.Rows(cuantos - 1)("Numero") = Tarjeta

        End If
    End Sub
    Private Sub MakeStyleTarjeta()

        Dim MyTableStyle As New DataGridTableStyle
        Dim MyColumnStyle As DataGridTextBoxColumn
        MyTableStyle.MappingName = "dtTarjeta"
        MyTableStyle.AlternatingBackColor = Color.LightGray

        MyColumnStyle = New DataGridTextBoxColumn
        MyColumnStyle.MappingName = "Linea"
        MyColumnStyle.HeaderText = "Linea"
        ' The key column is hidden with zero width, and CodTarjeta is left out of the style, so
        ' only the card type and number are shown.
        MyColumnStyle.Width = 0
        MyTableStyle.GridColumnStyles.Add(MyColumnStyle)

        MyColumnStyle = New DataGridTextBoxColumn
        MyColumnStyle.MappingName = "TipoTarjeta"
        MyColumnStyle.HeaderText = "Tipo"
        MyColumnStyle.Width = 300
        MyTableStyle.GridColumnStyles.Add(MyColumnStyle)

        MyColumnStyle = New DataGridTextBoxColumn
        MyColumnStyle.MappingName = "Numero"
        MyColumnStyle.HeaderText = "Numero"
        MyColumnStyle.Width = 300
        MyTableStyle.GridColumnStyles.Add(MyColumnStyle)

        MyTableStyle.SelectionBackColor = Color.PaleGreen

        dgTarjeta.ReadOnly = True
        ' The styles are cleared first, so calling this after each load or change keeps a single
        ' style for dtTarjeta.
        dgTarjeta.TableStyles.Clear()
        dgTarjeta.TableStyles.Add(MyTableStyle)

    End Sub

#End Region

End Class
End Namespace

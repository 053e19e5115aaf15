' Keeps the cheques, cards and credit notes used as payment on a purchase, each in its own
' in-memory DataTable whose primary key "Linea" ties a row to a payment line. When a row is added,
' the form-level field lineaPago is stored as "Linea". When a row is edited or deleted, the row is
' matched against the "LIN" value of detFormaPago.Rows(lineaPago). The Agregar routines validate
' the tab's inputs, reject duplicates and copy the inputs into shared form fields. MakeDataset
' then writes those fields into a new row, or into the matching row when modificarCheque or
' modificarTarjeta is set. The Cargar routines rebuild a table from the database for the purchase
' number in TextBox1. MakeTable must run first, and each routine ends by restyling and rebinding
' through MostrarDataGridFormaPago.
Imports System.Data.SqlClient
Imports Funcion.sentFuncion
Imports stock.BD
Imports stock.SentPC
Imports stock.SentDetallePc
Imports stock.TxtMoneda
Imports stock.SentBancos

Namespace stock
Partial Public Class Compras
    Inherits System.Windows.Forms.Form
    ''' <summary>
    ''' Sets how many decimals the payment amount boxes accept, based on the decimals setting of the
    ''' current currency (Moneda) for the company.
    ''' </summary>
    Private Sub DecimalMonedaPago()
        ' If the currency's DECIMALES lookup returns 0, amounts are whole numbers. Any other value
        ' switches to the company-wide CANDECIMALESIMPORTE, so the currency's own count is not
        ' used, only whether it is zero.
        If Descripcion_Tabla("DECIMALES", "MONEDA", "NUMMONEDA", Moneda, Principal.EmpCodigo) = 0 Then
            canDecimalesFormaPago = 0
        Else
            canDecimalesFormaPago = Principal.CANDECIMALESIMPORTE
        End If
        Me.importeFormaPago.TxtMonedaDecimales = canDecimalesFormaPago
        Me.TxtMoneda32.TxtMonedaDecimales = canDecimalesFormaPago
    End Sub
    Private Sub cmdAceptaFormaPago_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdAceptaFormaPago.Click
        AgregarDetalleFormaPago()
    End Sub
    Private Sub cmdEliminaFormaPago_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdEliminaFormaPago.Click
        EliminarDetalleFormaPago()
    End Sub
    ''' <summary>
    ''' Binds only the grid of the selected tab (0 payment lines, 1 cheques, 2 cards, 3 credit
    ''' notes) and moves its cursor to the last row. Any exception here is swallowed, so a binding
    ''' failure leaves the grids unbound without a message.
    ''' </summary>
    Private Sub MostrarDataGridFormaPago()
        Try
            ' All four grids are unbound first, so grids on tabs that are not shown stay empty
            ' until their tab is selected and this runs again.
            dgFormaPago.DataSource = Nothing
            dgCheque.DataSource = Nothing
            dgTarjeta.DataSource = Nothing
            dgNotaCredito.DataSource = Nothing
            Select Case TabControl1.SelectedIndex
                Case 0
                    If detFormaPago.Rows.Count <> 0 Then
                        dgFormaPago.DataSource = detFormaPago
                        ' The cursor goes to the last row, which is usually the one just added;
                        ' with 3 rows, i1 = 2 selects the third row at column 0.
                        Dim i1 As Integer = detFormaPago.Rows.Count - 1
                        Dim aDataGridCell As New DataGridCell(i1, 0)
                        dgFormaPago.CurrentCell = aDataGridCell
                    Else
                        ' With no rows, the table styles are dropped as well, so the next
                        ' MakeStyle call rebuilds them before rows are shown again.
                        dgFormaPago.TableStyles.Clear()
                        dgFormaPago.DataSource = Nothing
                    End If
                Case 1
                    If dtCheque.Rows.Count <> 0 Then
                        dgCheque.DataSource = dtCheque
                        Dim i2 As Integer = dtCheque.Rows.Count - 1
                        Dim aDataGridCell As New DataGridCell(i2, 0)
                        dgCheque.CurrentCell = aDataGridCell
                    Else
                        dgCheque.TableStyles.Clear()
                        dgCheque.DataSource = Nothing
                    End If
                Case 2
                    If dtTarjeta.Rows.Count <> 0 Then
                        dgTarjeta.DataSource = dtTarjeta
                        Dim i3 As Integer = dtTarjeta.Rows.Count - 1
                        Dim aDataGridCell As New DataGridCell(i3, 0)
                        dgTarjeta.CurrentCell = aDataGridCell
                    Else
                        dgTarjeta.TableStyles.Clear()
                        dgTarjeta.DataSource = Nothing
                    End If
                Case 3
                    If dtNotaCredito.Rows.Count <> 0 Then
                        dgNotaCredito.DataSource = dtNotaCredito
                        Dim i4 As Integer = dtNotaCredito.Rows.Count - 1
                        Dim aDataGridCell As New DataGridCell(i4, 0)
                        dgNotaCredito.CurrentCell = aDataGridCell
                    Else
                        dgNotaCredito.TableStyles.Clear()
                        dgNotaCredito.DataSource = Nothing
                    End If
            End Select
            ' An empty TextBox1 (no purchase number yet) sends focus to the first input of the
            ' current tab for more entry; otherwise focus goes to the accept button.
            If TextBox1.Text = "" Then
                Select Case TabControl1.SelectedIndex
                    Case 0
                        Me.TextBox17.Focus()
                    Case 1
                        Me.TextBox30.Focus()
                    Case 2
                        Me.TextBox32.Focus()
                    Case 3
                        Me.TextBox33.Focus()
                End Select
            Else
                btAceptarFp.Focus()
            End If
        Catch dt As Exception
        Finally
        End Try
    End Sub
    ''' <summary>
    ''' Validates the cheque inputs, rejects a repeated bank and cheque number, then adds or updates
    ''' the cheque row. On any failure aceptar is set to False so the caller can tell the entry was
    ''' refused.
    ''' </summary>
    Private Sub AgregarCheque()
        ' Fields are checked in screen order. The first empty one switches to the cheque tab,
        ' shows a message, sets focus on that field and ends the routine, so only one message is
        ' shown per attempt.
        If TextBox30.Text.Trim = "" Then
            Me.TabControl1.SelectedTab = Me.TabPage3
            Mensaje("Ingrese un Banco")
            aceptar = False
            Me.TextBox30.Focus()
            Exit Sub
        End If
        If TextBox29.Text.Trim = "" Then
            Me.TabControl1.SelectedTab = Me.TabPage3
            Mensaje("Ingrese una Cuenta")
            aceptar = False
            Me.TextBox29.Focus()
            Exit Sub
        End If
        If TextBox18.Text.Trim = "" Then
            Me.TabControl1.SelectedTab = Me.TabPage3
            Mensaje("Ingrese un Tipo de Movimiento")
            aceptar = False
            Me.TextBox18.Focus()
            Exit Sub
        End If
        If TextBox19.Text.Trim = "" Then
            Me.TabControl1.SelectedTab = Me.TabPage3
            Mensaje("Ingrese un Tipo de Cheque")
            aceptar = False
            Me.TextBox19.Focus()
            Exit Sub
        End If
        If TextBox27.Text.Trim = "" Then
            Me.TabControl1.SelectedTab = Me.TabPage3
            Mensaje("Ingrese un Numero")
            aceptar = False
            Me.TextBox27.Focus()
            Exit Sub
        End If
        If TextBox26.Text.Trim = "" Then
            Me.TabControl1.SelectedTab = Me.TabPage3
            Mensaje("Ingrese un Beneficiario")
            aceptar = False
            Me.TextBox26.Focus()
            Exit Sub
        End If
        If TextBox28.Text.Trim = "" Then
            Me.TabControl1.SelectedTab = Me.TabPage3
            Mensaje("Ingrese un Vencimiento")
            aceptar = False
            Me.TextBox28.Focus()
            Exit Sub
        End If
        ' Codes come from the Tag of each lookup box, and the visible numbers come from its Text.
        ' The bank name is taken from Label67 rather than from the textbox.
        codBanco = TextBox30.Tag
        Banco = Label67.Text.Trim
        Cuenta = TextBox29.Text.Trim
        CodTipoDebito = TextBox18.Tag
        NumTipoDebito = TextBox18.Text.Trim
        CodTipoCheque = TextBox19.Tag
        NumTipoCheque = TextBox19.Text.Trim
        Cheque = TextBox27.Text.Trim
        Dim i As Integer
        ' A cheque is a duplicate when both the bank code and the cheque number match an existing
        ' row. The same number at a different bank is accepted.
        For i = 0 To dtCheque.Rows.Count - 1 Step 1
            If modificarCheque = True Then
                ' When editing, the row whose Linea equals the LIN of the edited payment line is
                ' skipped, so saving an unchanged cheque does not report itself as a duplicate.
                If detFormaPago.Rows(lineaPago).Item("LIN") <> dtCheque.Rows(i).Item("Linea") Then
                    If codBanco = dtCheque.Rows(i).Item("CodBanco") Then
                        If Cheque = dtCheque.Rows(i).Item("Numero") Then
                            Me.TabControl1.SelectedTab = Me.TabPage3
                            Mensaje("Ya ha ingresado este Cheque")
                            aceptar = False
                            Me.TextBox27.Focus()
                            Exit Sub
                        End If
                    End If
                End If
            Else
                If codBanco = dtCheque.Rows(i).Item("CodBanco") Then
                    If Cheque = dtCheque.Rows(i).Item("Numero") Then
                        Me.TabControl1.SelectedTab = Me.TabPage3
                        Mensaje("Ya ha ingresado este Cheque")
                        aceptar = False
                        Me.TextBox27.Focus()
                        Exit Sub
                    End If
                End If
            End If
        Next i
        ' All values are copied into the form fields before LimpiarCheque blanks the textboxes.
        ' MakeDatasetCheque reads these fields, not the controls.
        Beneficiario = TextBox26.Text.Trim
        Fecha = TextBox28.Text.Trim
        ' Order: clear the inputs, write the row, rebuild the grid style, then rebind and set
        ' focus.
        Call LimpiarCheque()
        Call MakeDatasetCheque()
        Call MakeStyleCheque()
        Call MostrarDataGridFormaPago()
    End Sub
    ''' <summary>
    ''' Clears every cheque input and its description labels so the next cheque starts empty.
    ''' </summary>
    Sub LimpiarCheque()
        TextBox30.Text = ""
        TextBox27.Text = ""
        TextBox26.Text = ""
        TextBox28.Text = ""
        TextBox29.Text = ""
        TextBox18.Text = ""
        TextBox19.Text = ""
        Label50.Text = ""
        ' The tag is reset to "0" rather than empty, unlike the textbox tags, which are left as
        ' they were.
        Label50.Tag = "0"
        Label51.Text = ""
        Label64.Text = ""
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
    ''' <summary>
    ''' Reloads dtCheque from the database for the purchase in TextBox1, pushing each record through
    ''' the same form fields and MakeDatasetCheque used for manual entry.
    ''' </summary>
    Private Sub CargarCheque()
        Dim RsSuc As DataTable
        ' Val returns 0 for empty or non-numeric text, so a blank purchase number queries purchase
        ' 0.
        RsSuc = sentCompras.DsRecorrerCheque(CLng(Val(TextBox1.Text)))
        ' Only the rows are cleared; the columns and primary key from MakeTableCheque are kept, so
        ' that table must already exist.
        dtCheque.Rows.Clear()
        Try
            Dim i As Integer
            For i = 0 To RsSuc.Rows.Count - 1
                lineaPago = RsSuc.Rows(i).Item("CODPAGO")
                codBanco = RsSuc.Rows(i).Item("CODBANCO")
                Banco = RsSuc.Rows(i).Item("DESBANCO")
                Cuenta = RsSuc.Rows(i).Item("NUMCUENTA")
                CodTipoDebito = RsSuc.Rows(i).Item("CODTIPODEBITO")
                NumTipoDebito = RsSuc.Rows(i).Item("NUMTIPODEBITO")
                CodTipoCheque = RsSuc.Rows(i).Item("CODTIPOCHEQUE")
                NumTipoCheque = RsSuc.Rows(i).Item("NUMTIPOCHEQUE")
                Cheque = RsSuc.Rows(i).Item("NUMCHEQUE")
                Beneficiario = RsSuc.Rows(i).Item("BENEFICIARIO")
                Fecha = RsSuc.Rows(i).Item("VENCIMIENTO")
                ' Each record is appended as a new row only while modificarCheque is False; if it
                ' is True, MakeDatasetCheque instead looks for a matching row to overwrite.
                Call MakeDatasetCheque()
            Next
        Catch dt As Exception
            ' Rows loaded before the error stay in the table, and the message reports that the
            ' list is incomplete.
            Mensaje("No se pudieron cargar todos los Cheques: " & dt.Message)
        Finally
            ' The Finally block restyles and rebinds the grid even after an error, so whatever was
            ' loaded is shown.
            Call MakeStyleCheque()
            Call MostrarDataGridFormaPago()
        End Try
    End Sub
    ''' <summary>
    ''' Creates a new, empty cheque table. It replaces any earlier one, so rows held before are
    ''' discarded.
    ''' </summary>
    Private Sub MakeTableCheque()
        ' The table name "dtCheque" must match the MappingName in MakeStyleCheque, or the grid
        ' ignores the style and shows default columns.
        dtCheque = New DataTable("dtCheque")
        dtCheque.Clear()

        Dim pk(1) As DataColumn
        Dim colLinea As New DataColumn("Linea", GetType(System.Int32))
        Dim colCodBanco As New DataColumn("CodBanco", GetType(System.Int32))
        Dim colBanco As New DataColumn("Banco", GetType(System.String))
        Dim colCuenta As New DataColumn("Cuenta", GetType(System.String))
        Dim colCodTipoDebito As New DataColumn("CodTipoDebito", GetType(System.Int32))
        Dim colNumTipoDebito As New DataColumn("NumTipoDebito", GetType(System.String))
        Dim colCodTipoCheque As New DataColumn("CodTipoCheque", GetType(System.Int32))
        Dim colNumTipoCheque As New DataColumn("NumTipoCheque", GetType(System.String))
        Dim colNumero As New DataColumn("Numero", GetType(System.String))
        Dim colBeneficiario As New DataColumn("Beneficiario", GetType(System.String))
        ' The due date is kept as text, exactly as typed or as returned by the query, with no date
        ' parsing here.
        Dim colFecha As New DataColumn("Vencimiento", GetType(System.String))

        dtCheque.Columns.Add(colLinea)
        'clave primaria
        pk(0) = colLinea
        ' With Linea as the primary key, Rows.Find can look a cheque up by line, and adding a
        ' second row with the same Linea raises a constraint error.
        dtCheque.PrimaryKey = pk
        dtCheque.Columns.Add(colCodBanco)
        dtCheque.Columns.Add(colBanco)
        dtCheque.Columns.Add(colCuenta)
        dtCheque.Columns.Add(colCodTipoDebito)
        dtCheque.Columns.Add(colNumTipoDebito)
        dtCheque.Columns.Add(colCodTipoCheque)
        dtCheque.Columns.Add(colNumTipoCheque)
        dtCheque.Columns.Add(colNumero)
        dtCheque.Columns.Add(colBeneficiario)
        dtCheque.Columns.Add(colFecha)

    End Sub
    ''' <summary>
    ''' Writes the shared cheque fields into dtCheque. In edit mode it overwrites the row linked to
    ''' detFormaPago.Rows(lineaPago). Otherwise it appends a row whose Linea is lineaPago itself.
    ''' </summary>
    Private Sub MakeDatasetCheque()
        If modificarCheque = True Then
            Dim h As Integer
            For h = 0 To dtCheque.Rows.Count - 1
                ' The first match ends the loop. If no row matches, nothing is written and no
                ' error is raised.
                If detFormaPago.Rows(lineaPago).Item("LIN") = dtCheque.Rows(h).Item("Linea") Then
                    dtCheque.Rows(h).Item("CodBanco") = codBanco
                    dtCheque.Rows(h).Item("Banco") = Banco
                    dtCheque.Rows(h).Item("Cuenta") = Cuenta
                    dtCheque.Rows(h).Item("CodTipoDebito") = CodTipoDebito
                    dtCheque.Rows(h).Item("NumTipoDebito") = NumTipoDebito
                    dtCheque.Rows(h).Item("CodTipoCheque") = CodTipoCheque
                    dtCheque.Rows(h).Item("NumTipoCheque") = NumTipoCheque
                    dtCheque.Rows(h).Item("Numero") = Cheque
                    dtCheque.Rows(h).Item("Beneficiario") = Beneficiario
                    dtCheque.Rows(h).Item("Vencimiento") = Fecha
                    Exit For
                End If
            Next h
        Else
            Dim nr As Integer
            Dim row As DataRow
            ' The new row is expected at position Count before the add; with 2 rows, nr = 3 and
            ' the fields go to Rows(2).
            nr = dtCheque.Rows.Count + 1
            'creamos cada registro o fila que va a tener el datagrid interno
            row = dtCheque.NewRow
            ' Linea is set before Rows.Add because a primary key column does not accept a null
            ' value when the row is added.
            row.Item("Linea") = lineaPago
            dtCheque.Rows.Add(row)
            dtCheque.Rows(nr - 1).Item("Linea") = lineaPago
            dtCheque.Rows(nr - 1).Item("CodBanco") = codBanco
            dtCheque.Rows(nr - 1).Item("Banco") = Banco
            dtCheque.Rows(nr - 1).Item("Cuenta") = Cuenta
            dtCheque.Rows(nr - 1).Item("CodTipoDebito") = CodTipoDebito
            dtCheque.Rows(nr - 1).Item("NumTipoDebito") = NumTipoDebito
            dtCheque.Rows(nr - 1).Item("CodTipoCheque") = CodTipoCheque
            dtCheque.Rows(nr - 1).Item("NumTipoCheque") = NumTipoCheque
            dtCheque.Rows(nr - 1).Item("Numero") = Cheque
            dtCheque.Rows(nr - 1).Item("Beneficiario") = Beneficiario
            dtCheque.Rows(nr - 1).Item("Vencimiento") = Fecha
        End If
    End Sub
    ''' <summary>
    ''' Builds the cheque grid layout. Only the columns listed here are shown, so the code columns
    ''' (CodBanco, CodTipoDebito, CodTipoCheque) stay in the table but out of view.
    ''' </summary>
    Private Sub MakeStyleCheque()
        Dim ts As New DataGridTableStyle
        ts.MappingName = "dtCheque"
        ts.AlternatingBackColor = Color.LightGray
        Dim tc As DataGridTextBoxColumn
        '//Linea
        tc = New DataGridTextBoxColumn
        tc.MappingName = "Linea"
        tc.HeaderText = "Linea"
        ' Width 0 hides Linea while keeping it in the style.
        tc.Width = 0
        ts.GridColumnStyles.Add(tc)
        tc = New DataGridTextBoxColumn
        tc.MappingName = "Banco"
        tc.HeaderText = "Banco"
        tc.Width = 150
        ts.GridColumnStyles.Add(tc)
        tc = New DataGridTextBoxColumn
        tc.MappingName = "Cuenta"
        tc.HeaderText = "Cuenta"
        tc.Width = 100
        ts.GridColumnStyles.Add(tc)
        tc = New DataGridTextBoxColumn
        tc.MappingName = "NumTipoDebito"
        tc.HeaderText = "Tipo Movimiento"
        tc.Width = 80
        ts.GridColumnStyles.Add(tc)
        tc = New DataGridTextBoxColumn
        tc.MappingName = "NumTipoCheque"
        tc.HeaderText = "Tipo Cheque"
        tc.Width = 80
        ts.GridColumnStyles.Add(tc)
        tc = New DataGridTextBoxColumn
        tc.MappingName = "Numero"
        tc.HeaderText = "Numero"
        tc.Width = 100
        ts.GridColumnStyles.Add(tc)
        tc = New DataGridTextBoxColumn
        tc.MappingName = "Beneficiario"
        tc.HeaderText = "Beneficiario"
        tc.Width = 200
        ts.GridColumnStyles.Add(tc)
        tc = New DataGridTextBoxColumn
        tc.MappingName = "Vencimiento"
        tc.HeaderText = "Vencimiento"
        tc.Width = 80
        ts.GridColumnStyles.Add(tc)
        '//Estilo
        ts.SelectionBackColor = Color.PaleGreen
        ' Existing styles are cleared before adding, because a grid rejects a second table style
        ' with the same MappingName.
        dgCheque.ReadOnly = True
        dgCheque.TableStyles.Clear()
        dgCheque.TableStyles.Add(ts)
    End Sub
    ''' <summary>
    ''' Removes the cheque linked to the current payment line and leaves cheque edit mode.
    ''' </summary>
    Private Sub EliminaCheque()
        Dim codLinea As Integer = detFormaPago.Rows(lineaPago).Item("LIN")
        Dim h As Integer
        For h = 0 To dtCheque.Rows.Count - 1
            If dtCheque.Rows(h).Item("Linea") = codLinea Then
                ' Delete marks the row for removal. The loop stops at once, since the deleted row
                ' may no longer be valid to read.
                dtCheque.Rows(h).Delete()
                Exit For
            End If
        Next h
        ' The flag is reset so the next MakeDatasetCheque call appends a row instead of searching
        ' for one to overwrite.
        modificarCheque = False
    End Sub
    ''' <summary>
    ''' Fills the cheque inputs from the row linked to the current payment line so it can be edited,
    ''' looking up the descriptions again from the stored codes.
    ''' </summary>
    Private Sub SeleccionaCheque()
        ' Find searches by the primary key Linea. If no row has this LIN, row is Nothing and the
        ' reads below throw.
        Dim row As DataRow = dtCheque.Rows.Find(detFormaPago.Rows(lineaPago).Item("LIN"))
        TextBox30.Tag = row.Item("CodBanco")
        TextBox30.Text = Descripcion_Tabla("NUMBANCO", "BANCO", "CODBANCO", TextBox30.Tag, Principal.EmpCodigo)
        Label67.Text = row.Item("Banco")
        TextBox29.Text = row.Item("Cuenta")
        ' The account description lookup appends its condition to the column argument. Quotes in
        ' the account number are doubled so they stay inside the SQL literal.
        Label50.Text = Descripcion_Tabla("DESCRIPCION", "CUENTABANCARIA", "NUMCUENTA = '" & TextBox29.Text.Trim.Replace("'", "''") & "' AND CODBANCO", TextBox30.Tag, Principal.EmpCodigo)
        TextBox18.Tag = row.Item("CodTipoDebito")
        TextBox18.Text = row.Item("NumTipoDebito")
        Label51.Text = Descripcion_Tabla("DESTIPODEBITO", "TIPODEBITO", "CODTIPODEBITO", TextBox18.Tag, Principal.EmpCodigo)
        TextBox19.Tag = row.Item("CodTipoCheque")
        TextBox19.Text = row.Item("NumTipoCheque")
        Label64.Text = Descripcion_Tabla("DESTIPOCHEQUE", "TIPOCHEQUE", "CODTIPOCHEQUE", TextBox19.Tag, Principal.EmpCodigo)
        TextBox27.Text = row.Item("Numero")
        TextBox26.Text = row.Item("Beneficiario")
        TextBox28.Text = row.Item("Vencimiento")
    End Sub
    ''' <summary>
    ''' Reloads dtTarjeta for the purchase in TextBox1 in the same way as CargarCheque, so it has
    ''' the same preconditions on the table and on modificarTarjeta.
    ''' </summary>
    Private Sub CargarTarjeta()
        Dim RsSuc As DataTable
        ' Val maps blank or non-numeric text to 0 here too.
        RsSuc = sentCompras.DsRecorrerTarjeta(CLng(Val(TextBox1.Text)))
        dtTarjeta.Rows.Clear()
        Try
            Dim i As Integer
            For i = 0 To RsSuc.Rows.Count - 1
                ' CODPAGO from the database becomes the row's Linea through lineaPago.
                lineaPago = RsSuc.Rows(i).Item("CODPAGO")
                CodTarjeta = RsSuc.Rows(i).Item("CODTARJETA")
                TipoTarjeta = RsSuc.Rows(i).Item("DESTARJETA")
                Tarjeta = RsSuc.Rows(i).Item("NUMTARJETA")
                Call MakeDatasetTarjeta()
            Next
        Catch dt As Exception
            Mensaje("No se pudieron cargar todas las Tarjetas: " & dt.Message)
        Finally
            Call MakeStyleTarjeta()
            Call MostrarDataGridFormaPago()
        End Try
    End Sub
    ''' <summary>
    ''' Creates a fresh card table named "dtTarjeta" to match MakeStyleTarjeta, replacing any
    ''' earlier one.
    ''' </summary>
    Private Sub MakeTableTarjeta()
        dtTarjeta = New DataTable("dtTarjeta")
        dtTarjeta.Clear()

        Dim pk(1) As DataColumn
        Dim colLinea As New DataColumn("Linea", GetType(System.Int32))
        Dim colCodTarjeta As New DataColumn("CodTarjeta", GetType(System.Int32))
        Dim colTipoTarjeta As New DataColumn("TipoTarjeta", GetType(System.String))
        Dim colNumero As New DataColumn("Numero", GetType(System.String))

        dtTarjeta.Columns.Add(colLinea)
        'clave primaria
        pk(0) = colLinea
        ' Linea is the key used by Rows.Find in SeleccionaTarjeta, and it keeps card lines unique.
        dtTarjeta.PrimaryKey = pk
        dtTarjeta.Columns.Add(colCodTarjeta)
        dtTarjeta.Columns.Add(colTipoTarjeta)
        dtTarjeta.Columns.Add(colNumero)

    End Sub
    ''' <summary>
    ''' Same add-or-overwrite logic as MakeDatasetCheque, using the card fields CodTarjeta,
    ''' TipoTarjeta and Tarjeta.
    ''' </summary>
    Private Sub MakeDatasetTarjeta()
        If modificarTarjeta = True Then
            Dim h As Integer
            For h = 0 To dtTarjeta.Rows.Count - 1
                ' The edited row is matched by the LIN of detFormaPago.Rows(lineaPago), and only
                ' the first match is updated.
                If detFormaPago.Rows(lineaPago).Item("LIN") = dtTarjeta.Rows(h).Item("Linea") Then
                    dtTarjeta.Rows(h).Item("CodTarjeta") = CodTarjeta
                    dtTarjeta.Rows(h).Item("TipoTarjeta") = TipoTarjeta
                    dtTarjeta.Rows(h).Item("Numero") = Tarjeta
                    Exit For
                End If
            Next h
        Else
            Dim nr As Integer
            Dim row As DataRow
            ' With 1 row present, nr = 2 and the new values go to Rows(1).
            nr = dtTarjeta.Rows.Count + 1
            'creamos cada registro o fila que va a tener el datagrid interno
            row = dtTarjeta.NewRow
            ' The key is set before the add because a null primary key is rejected.
            row.Item("Linea") = lineaPago
            dtTarjeta.Rows.Add(row)
            dtTarjeta.Rows(nr - 1).Item("Linea") = lineaPago
            dtTarjeta.Rows(nr - 1).Item("CodTarjeta") = CodTarjeta
            dtTarjeta.Rows(nr - 1).Item("TipoTarjeta") = TipoTarjeta
            dtTarjeta.Rows(nr - 1).Item("Numero") = Tarjeta
        End If
    End Sub
    ''' <summary>
    ''' Shows only the card type and number. CodTarjeta is kept in the table but has no style
    ''' column, so it is not shown.
    ''' </summary>
    Private Sub MakeStyleTarjeta()
        Dim ts2 As New DataGridTableStyle
        ts2.MappingName = "dtTarjeta"
        ts2.AlternatingBackColor = Color.LightGray
        Dim tc2 As DataGridTextBoxColumn
        '//Linea
        tc2 = New DataGridTextBoxColumn
        tc2.MappingName = "Linea"
        tc2.HeaderText = "Linea"
        ' Width 0 keeps Linea out of view.
        tc2.Width = 0
        ts2.GridColumnStyles.Add(tc2)
        tc2 = New DataGridTextBoxColumn
        tc2.MappingName = "TipoTarjeta"
        tc2.HeaderText = "Tipo"
        tc2.Width = 300
        ts2.GridColumnStyles.Add(tc2)
        tc2 = New DataGridTextBoxColumn
        tc2.MappingName = "Numero"
        tc2.HeaderText = "Numero"
        tc2.Width = 300
        ts2.GridColumnStyles.Add(tc2)
        '//Estilo
        ts2.SelectionBackColor = Color.PaleGreen
        dgTarjeta.ReadOnly = True
        dgTarjeta.TableStyles.Clear()
        dgTarjeta.TableStyles.Add(ts2)
    End Sub
    ''' <summary>
    ''' Validates the card type and number, rejects a repeated card, then adds or updates the card
    ''' row. aceptar is set to False on every rejection.
    ''' </summary>
    Private Sub AgregarTarjeta()
        If TextBox32.Text.Trim = "" Then
            Me.TabControl1.SelectedTab = Me.TabPage4
            Mensaje("Ingrese un Tipo de Tarjeta")
            aceptar = False
            Me.TextBox32.Focus()
            Exit Sub
        End If
        If TextBox31.Text.Trim = "" Then
            Me.TabControl1.SelectedTab = Me.TabPage4
            Mensaje("Ingrese un Numero")
            aceptar = False
            Me.TextBox31.Focus()
            Exit Sub
        End If
        ' The type code comes from TextBox32.Tag and the type description from Label56.
        CodTarjeta = TextBox32.Tag
        TipoTarjeta = Label56.Text.Trim
        Tarjeta = TextBox31.Text.Trim
        Dim i As Integer
        For i = 0 To dtTarjeta.Rows.Count - 1 Step 1
            ' A card counts as a duplicate only when both the card type code and the number match.
            ' When editing, the card being edited is left out of the check.
            If (modificarTarjeta = False OrElse detFormaPago.Rows(lineaPago).Item("LIN") <> dtTarjeta.Rows(i).Item("Linea")) AndAlso CodTarjeta = dtTarjeta.Rows(i).Item("CodTarjeta") Then
                If Tarjeta = dtTarjeta.Rows(i).Item("Numero") Then
                    Me.TabControl1.SelectedTab = Me.TabPage4
                    Mensaje("Ya ha ingresado esta Tarjeta")
                    aceptar = False
                    TextBox31.Focus()
                    Exit Sub
                End If
            End If
        Next
        ' The shared fields are already set, so clearing the inputs before MakeDatasetTarjeta does
        ' not lose the values.
        Call LimpiarTarjeta()
        Call MakeDatasetTarjeta()
        Call MakeStyleTarjeta()
        Call MostrarDataGridFormaPago()
    End Sub
    ''' <summary>
    ''' Deletes the card row linked to the current payment line and stops at the first match.
    ''' modificarTarjeta is not changed here.
    ''' </summary>
    Private Sub EliminaTarjeta()
        Dim codLinea As Integer = detFormaPago.Rows(lineaPago).Item("LIN")
        Dim h As Integer
        For h = 0 To dtTarjeta.Rows.Count - 1
            If dtTarjeta.Rows(h).Item("Linea") = codLinea Then
                dtTarjeta.Rows(h).Delete()
                Exit For
            End If
        Next h
    End Sub
    ''' <summary>
    ''' Puts the linked card row back into the inputs and looks up the type description again from
    ''' the stored code.
    ''' </summary>
    Private Sub SeleccionaTarjeta()
        ' Find uses the primary key Linea. A missing line gives Nothing, and the next read throws.
        Dim row As DataRow = dtTarjeta.Rows.Find(detFormaPago.Rows(lineaPago).Item("LIN"))
        TextBox32.Tag = row.Item("CodTarjeta")
        TextBox32.Text = row.Item("TipoTarjeta")
        Label68.Text = Descripcion_Tabla("DESTARJETA", "TIPOTARJETA", "CODTARJETA", TextBox32.Tag, Principal.EmpCodigo)
        TextBox31.Text = row.Item("Numero")
    End Sub
    ''' <summary>
    ''' Reloads dtNotaCredito for the purchase in TextBox1. Each record sets lineaPago and
    ''' NumNotaCredito and then goes through MakeDatasetNotaCredito.
    ''' </summary>
    Private Sub CargarNotaCredito()
        Dim RsSuc As DataTable
        RsSuc = sentCompras.DsRecorrerNotaCredito(CLng(Val(TextBox1.Text)))
        ' Only rows are cleared, so MakeTableNotaCredito must have run earlier.
        dtNotaCredito.Rows.Clear()
        Try
            Dim i As Integer
            For i = 0 To RsSuc.Rows.Count - 1
                lineaPago = RsSuc.Rows(i).Item("CODPAGO")
                NumNotaCredito = RsSuc.Rows(i).Item("NUMNOTACREDITO")
                Call MakeDatasetNotaCredito()
            Next
        Catch dt As Exception
        Finally
            ' Errors in the loop are caught without a message. The grid is still restyled and
            ' rebound with whatever rows were loaded.
            Call MakeStyleNotaCredito()
            Call MostrarDataGridFormaPago()
        End Try
    End Sub
    ''' <summary>
    ''' Credit notes need only the line key and the note number, so this table has two columns.
    ''' </summary>
    Private Sub MakeTableNotaCredito()
        dtNotaCredito = New DataTable("dtNotaCredito")
        dtNotaCredito.Clear()

        Dim pk(1) As DataColumn
        Dim colLinea As New DataColumn("Linea", GetType(System.Int32))
        Dim colNumero As New DataColumn("Numero", GetType(System.String))

        dtNotaCredito.Columns.Add(colLinea)
        'clave primaria
        pk(0) = colLinea
        ' Linea as primary key keeps one credit note per payment line.
        dtNotaCredito.PrimaryKey = pk
        dtNotaCredito.Columns.Add(colNumero)
    End Sub

End Class
End Namespace

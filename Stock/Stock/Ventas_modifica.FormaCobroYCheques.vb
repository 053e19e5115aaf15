' Manages the payment-method part of the sale-edit form: a grid of payment lines (dtFormaCobro)
' plus side tables for cheques and cards that share the same Linea number. AgregarFormaCobro
' validates the entry and dispatches on the first three letters of the type to the cheque, card or
' credit-note handler. That handler can stop the entry through the shared aceptar flag; otherwise
' the converted amount is added to the running total importeIngresado. The form fields lineaCobro
' and the modificar* flags are shared state: lineaCobro holds a new Linea number when adding, but
' a row index into dtFormaCobro when editing or deleting. Detail rows must be removed before their
' payment row is deleted, because their lookup reads that row's Linea.
Option Strict Off
Option Explicit On
Imports System.Data.SqlClient
Namespace Stock
Partial Public Class Ventas_modifica
    Inherits System.Windows.Forms.Form
    'se catualisa la grilla estilo de la grilla
    Private Sub MakeStyleFormaCobro()
        ' Builds a grid style mapped by name to the table "dtFormaCobro"; it takes effect only if
        ' the bound table carries exactly that TableName.
        Dim tsFormaCobro As New DataGridTableStyle
        tsFormaCobro.MappingName = "dtFormaCobro"
        tsFormaCobro.AlternatingBackColor = Color.LightGray
        Dim dgColumnTextBoxx As New DataGridTextBoxColumn
        dgColumnTextBoxx.MappingName = "Linea"
        dgColumnTextBoxx.HeaderText = "Linea"
        ' Width 0 keeps Linea bound to the grid but invisible, so the line number stays with each
        ' displayed row.
        dgColumnTextBoxx.Width = 0
        tsFormaCobro.GridColumnStyles.Add(dgColumnTextBoxx)
        dgColumnTextBoxx = New DataGridTextBoxColumn
        dgColumnTextBoxx.MappingName = "FormaCobro"
        dgColumnTextBoxx.HeaderText = "Tipo"
        dgColumnTextBoxx.Width = 60
        tsFormaCobro.GridColumnStyles.Add(dgColumnTextBoxx)
        dgColumnTextBoxx = New DataGridTextBoxColumn
        dgColumnTextBoxx.MappingName = "Moneda"
        dgColumnTextBoxx.HeaderText = "Moneda"
        dgColumnTextBoxx.Width = 80
        tsFormaCobro.GridColumnStyles.Add(dgColumnTextBoxx)
        dgColumnTextBoxx = New DataGridTextBoxColumn
        dgColumnTextBoxx.MappingName = "ImporteFormaCobro"
        dgColumnTextBoxx.HeaderText = "Importe"
        dgColumnTextBoxx.Width = 125
        tsFormaCobro.GridColumnStyles.Add(dgColumnTextBoxx)
        tsFormaCobro.SelectionBackColor = Color.PaleGreen
        ' se asigna la grilla de estilo a la grilla
        dgFormaCobro.ReadOnly = True
        ' A DataGrid rejects two table styles with the same MappingName, and this method runs
        ' after every added payment, so the old style is cleared first.
        dgFormaCobro.TableStyles.Clear()
        dgFormaCobro.TableStyles.Add(tsFormaCobro)
    End Sub
    ''' <summary>
    ''' Validation stops at the first failing field and puts focus on it; the two rates and the
    ''' amount are rejected when their text converts to zero.
    ''' </summary>
    Private Sub AgregarFormaCobro()
        If TextBox23.Text.Trim = "" Then
            Mensajes("Ingrese una Forma de cobro")
            TextBox23.Focus()
            Exit Sub
        End If
        If TextBox24.Text.Trim = "" Then
            Mensajes("Ingrese una Moneda")
            TextBox24.Focus()
            Exit Sub
        End If
        If CDec(TxtMoneda30.Text.Trim) = 0 Then
            Mensajes("Ingrese una cotizacion")
            TxtMoneda30.Focus()
            Exit Sub
        End If
        If CDec(TxtMoneda29.Text.Trim) = 0 Then
            Mensajes("Ingrese una cotizacion")
            TxtMoneda29.Focus()
            Exit Sub
        End If
        If CDec(TxtMoneda28.Text.Trim) = 0 Then
            Mensajes("Ingrese un Importe")
            TxtMoneda28.Focus()
            Exit Sub
        End If
        ' A new line is numbered one past the highest Linea. When editing, lineaCobro keeps
        ' the index of the selected row.
        If modificarFormaCobro = False Then
            ' Example: Linea values 3, 1 and a deleted 7 give lineaCobro 4, and an empty table
            ' gives 1; deleted rows are skipped because reading Item on a deleted row throws.
            lineaCobro = 1
            For Each filaCobro As DataRow In dtFormaCobro.Rows
                If filaCobro.RowState <> DataRowState.Deleted AndAlso CInt(filaCobro.Item("Linea")) >= lineaCobro Then
                    lineaCobro = CInt(filaCobro.Item("Linea")) + 1
                End If
            Next
        End If
        cotizacion1.Text = TxtMoneda30.Text
        cotizacion2.Text = TxtMoneda29.Text
        importeFormaCobro.Text = TxtMoneda28.Text
        Dim tipo As String
        ' aceptar starts True; the type-specific handlers set it to False on any failed check,
        ' which ends this method at the test below without touching the total.
        aceptar = True
        ' The type is the first three characters of the trimmed text, so "CHEQUE" gives "CHE"; the
        ' "NC" case matches only when the text is exactly those two letters, and any other type is
        ' added with no detail row.
        tipo = Mid(TextBox23.Text.Trim, 1, 3)
        Select Case tipo
            Case "CHE"
                AgregarCheque()
            Case "TAR"
                AgregarTarjeta()
            Case "NC"
                AgregarNotaCredito()
        End Select
        If aceptar = False Then Exit Sub

        importeCobro = CDec(importeFormaCobro.Text)
        ' A payment in the currency shown in TextBox6 is taken as is; otherwise it is valued
        ' through cotizacion1 and divided by TxtMoneda1. Example: 100 at cotizacion1 40 with
        ' TxtMoneda1 20 adds 200, rounded to canDecimalesRedondeo places.
        If Moneda = TextBox6.Text Then
            importeIngresado = importeIngresado + Math.Round(importeCobro, canDecimalesRedondeo)
        Else
            aux = CDec(cotizacion1.Text)
            importeAuxiliar = importeCobro * aux
            aux = CDec(TxtMoneda1.Text)
            importeIngresado = importeIngresado + Math.Round(importeAuxiliar / aux, canDecimalesRedondeo)
        End If
        TxtMoneda25.Text = importeIngresado
        TxtMoneda25.TextoSQL(TxtMoneda25.Text)
        ' After an add no row is selected, so deleting is disabled until the user picks one again.
        cmdEliminaFormaCobro.Enabled = False
        LimpiarFormaCobro()
        MakeDatasetFormaCobro()
        MakeStyleFormaCobro()
        MostrarDataGridCaja()
        CalcularVuelto()
        TextBox23.Focus()
    End Sub
    ''' <summary>
    ''' Removes the payment row at index lineaCobro after confirmation; a negative lineaCobro means
    ''' no row is selected, and then only the grid refresh and button updates at the end run.
    ''' </summary>
    Private Sub EliminarFormaCobro()
        If lineaCobro >= 0 Then
            If MsgBox("¿Esta seguro de eliminar esta Forma de Cobro?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, "Eliminar Factura ingresada") = MsgBoxResult.Yes Then
                Dim i As Integer
                ' Detail rows go first: EliminaCheque and the other handlers read this row's
                ' Linea, which can no longer be read once the row is deleted.
                Select Case dtFormaCobro.Rows(lineaCobro).Item("FormaCobro")
                    Case "CHE"
                        EliminaCheque()
                    Case "TAR"
                        EliminaTarjeta()
                    Case "NC"
                        EliminaNotaCredito()
                End Select
                dtFormaCobro.Rows(lineaCobro).Delete()
                ' The total is rebuilt from scratch rather than reduced; each row counts as
                ' ImporteFormaCobro * Cotizacion1 / TxtMoneda1, so 50 at rate 20 with TxtMoneda1
                ' 20 contributes 50.
                importeIngresado = 0
                For i = 0 To dtFormaCobro.Rows.Count - 1
                    cotizacion1.Text = dtFormaCobro.Rows(i).Item("Cotizacion1")
                    importeFormaCobro.Text = dtFormaCobro.Rows(i).Item("ImporteFormaCobro")
                    importeIngresado = importeIngresado + Math.Round(CDbl(importeFormaCobro.Text) * CDbl(cotizacion1.Text) / CDbl(TxtMoneda1.Text), canDecimalesRedondeo)
                Next
                TxtMoneda25.Text = importeIngresado
                TxtMoneda25.TextoSQL(TxtMoneda25.Text)
                CalcularVuelto()
            Else
                ' On No, the highlighted grid row is unselected; with either answer, edit mode is
                ' then left and the inputs are cleared.
                dgFormaCobro.UnSelect(Me.Linea)
            End If
            modificarFormaCobro = False
            modificarCheque = False
            modificarTarjeta = False
            modificarNotaCredito = False
            LimpiarFormaCobro()
            LimpiarCheque()
            LimpiarTarjeta()
        End If
        MostrarDataGridCaja()
        ' Accepting the payments is only possible while the sale has detail lines.
        If detVentas.Rows.Count <> 0 Then cmdAceptaFormaCobro.Enabled = True Else cmdAceptaFormaCobro.Enabled = False
        TextBox23.Focus()
        cmdEliminaFormaCobro.Enabled = False
    End Sub
    ''' <summary>
    ''' Removes every payment line together with its cheque, card or credit-note detail, recomputes
    ''' the total over the rows still in the collection, and clears all edit flags and inputs.
    ''' </summary>
    Private Sub EliminarFormaCobroParaModificar()
        Dim i As Integer
        ' Walks from the last index down, because deleting a newly added row removes it from the
        ' collection and shifts later indices; each detail handler gets the index before its
        ' payment row is deleted.
        For i = dtFormaCobro.Rows.Count - 1 To 0 Step -1
            Select Case dtFormaCobro.Rows(i).Item("FormaCobro")
                Case "CHE"
                    EliminaChequeParaModificar(i)
                Case "TAR"
                    EliminaTarjetaParaModificar(i)
                Case "NC"
                    EliminaNotaCreditoParaModificar(i)
            End Select
            dtFormaCobro.Rows(i).Delete()
        Next
        importeIngresado = 0
        For i = 0 To dtFormaCobro.Rows.Count - 1
            cotizacion1.Text = dtFormaCobro.Rows(i).Item("Cotizacion1")
            importeFormaCobro.Text = dtFormaCobro.Rows(i).Item("ImporteFormaCobro")
            importeIngresado = importeIngresado + Math.Round(CDbl(importeFormaCobro.Text) * CDbl(cotizacion1.Text) / CDbl(TxtMoneda1.Text), canDecimalesRedondeo)
        Next
        TxtMoneda25.Text = importeIngresado
        TxtMoneda25.TextoSQL(TxtMoneda25.Text)
        CalcularVuelto()
        modificarFormaCobro = False
        modificarCheque = False
        modificarTarjeta = False
        modificarNotaCredito = False
        LimpiarFormaCobro()
        LimpiarCheque()
        LimpiarTarjeta()
        TextBox23.Focus()
        cmdEliminaFormaCobro.Enabled = False
    End Sub

    ''' <summary>
    ''' Rebuilds dtCheque from the stored cheques of the sale whose code is in TextBox1; the key
    ''' passed is the CODINGRESO found in CAJAFACTURASCOBRADAS for that sale.
    ''' </summary>
    Private Sub CargarCheque()
        Dim dr As SqlDataReader
        MakeTableCheque()
        dtCheque.Rows.Clear()
        dr = sentVentasPunto.DsRecorrerCheque(Principal.funcion.Validar_Tabla("CODINGRESO", "CAJAFACTURASCOBRADAS", "CODVENTA = " & Val(TextBox1.Text) & " --", Val(TextBox1.Text), Principal.EmpCodigo))
        Try
            Do While dr.Read
                ' Each record's CODFORMACOBRO becomes the cheque row's Linea, which links it to
                ' its payment line; MakeDatasetCheque appends rows only while modificarCheque is
                ' False, and lineaCobro is left holding the last record's code.
                lineaCobro = dr.Item("CODFORMACOBRO")
                codBanco = dr.Item("CODBANCO")
                Banco = dr.Item("DESBANCO")
                Cheque = dr.Item("NUMCHEQUE")
                codEstado = dr.Item("CODESTADO")
                Librador = dr.Item("LIBRADOR")
                Fecha = dr.Item("VENCIMIENTO")
                MakeDatasetCheque()
            Loop
            dgCheque.CaptionText = "Cheques Recibidos"
        Catch ex As Exception
            MsgBox(ex.ToString)
        Finally
            dr.Close()
            MakeStyleCheque()
            MostrarDataGridCaja()
        End Try
    End Sub
    'Se crea la tabla que Guardara tdos datos de los cheques
    Private Sub MakeTableCheque()
        Dim LineaColumn As DataColumn
        Dim CheqCodBancoColumn As DataColumn
        Dim CheqBancoColumn As DataColumn
        Dim CheqNumeroColumn As DataColumn
        Dim CheqCodEstadoColumn As DataColumn
        Dim CheqLibradorColumn As DataColumn
        Dim CheqVencimientoColumn As DataColumn
        ' A new table is created on each call, so earlier cheque rows, deleted ones included, are
        ' discarded.
        dtCheque = New DataTable("dtCheque")
        dtCheque.Clear()
        LineaColumn = New DataColumn("Linea", GetType(Integer))
        CheqCodBancoColumn = New DataColumn("CodBanco", GetType(Integer))
        CheqBancoColumn = New DataColumn("Banco", GetType(String))
        CheqNumeroColumn = New DataColumn("Numero", GetType(String))
        CheqCodEstadoColumn = New DataColumn("CodEstado", GetType(Integer))
        CheqLibradorColumn = New DataColumn("Librador", GetType(String))
        ' The due date is kept as the text typed in TextBox28, not as a date.
        CheqVencimientoColumn = New DataColumn("Vencimiento", GetType(String))
        dtCheque.Columns.Add(LineaColumn)
        ' Linea is the primary key: SeleccionaCheque searches it with Rows.Find, it cannot be
        ' null, and adding a second cheque with the same Linea raises a constraint error.
        Dim PrimaryKeyColumns(1) As DataColumn
        PrimaryKeyColumns(0) = LineaColumn
        dtCheque.PrimaryKey = PrimaryKeyColumns
        dtCheque.Columns.Add(CheqCodBancoColumn)
        dtCheque.Columns.Add(CheqBancoColumn)
        dtCheque.Columns.Add(CheqNumeroColumn)
        dtCheque.Columns.Add(CheqCodEstadoColumn)
        dtCheque.Columns.Add(CheqLibradorColumn)
        dtCheque.Columns.Add(CheqVencimientoColumn)
    End Sub
    ''' <summary>
    ''' Writes the shared fields codBanco to Fecha into dtCheque. In edit mode lineaCobro is an
    ''' index into dtFormaCobro, and the cheque with that row's Linea is overwritten, with nothing
    ''' changed if none matches; otherwise lineaCobro is the Linea number itself.
    ''' </summary>
    Private Sub MakeDatasetCheque()
        If modificarCheque Then
            Dim i As Integer
            For i = 0 To dtCheque.Rows.Count - 1
                If dtFormaCobro.Rows(lineaCobro).Item("Linea") = dtCheque.Rows(i).Item("Linea") Then
                    dtCheque.Rows(i).Item("Linea") = dtFormaCobro.Rows(lineaCobro).Item("Linea")
                    dtCheque.Rows(i).Item("CodBanco") = codBanco
                    dtCheque.Rows(i).Item("Banco") = Banco
                    dtCheque.Rows(i).Item("Numero") = Cheque
                    dtCheque.Rows(i).Item("CodEstado") = codEstado
                    dtCheque.Rows(i).Item("Librador") = Librador
                    dtCheque.Rows(i).Item("Vencimiento") = Fecha
                    Exit For
                End If
            Next
        Else
            Dim NewRow As System.Data.DataRow
            Dim CantRegistros As Integer
            ' The new row is appended at the end, so its index is the old count: with 3 rows,
            ' CantRegistros is 4 and the row is at index 3.
            CantRegistros = dtCheque.Rows.Count + 1
            NewRow = dtCheque.NewRow
            ' Linea must be set before Add because the key column refuses null.
            NewRow.Item("Linea") = lineaCobro
            dtCheque.Rows.Add(NewRow)
            dtCheque.Rows(CantRegistros - 1).Item("Linea") = lineaCobro
            dtCheque.Rows(CantRegistros - 1).Item("CodBanco") = codBanco
            dtCheque.Rows(CantRegistros - 1).Item("Banco") = Banco
            dtCheque.Rows(CantRegistros - 1).Item("Numero") = Cheque
            dtCheque.Rows(CantRegistros - 1).Item("CodEstado") = codEstado
            dtCheque.Rows(CantRegistros - 1).Item("Librador") = Librador
            dtCheque.Rows(CantRegistros - 1).Item("Vencimiento") = Fecha
        End If
    End Sub

    ''' <summary>
    ''' Only styled columns are shown, so CodBanco, CodEstado and Librador stay in the table but
    ''' never appear in the grid.
    ''' </summary>
    Private Sub MakeStyleCheque()
        Dim tsCheque As New DataGridTableStyle
        tsCheque.MappingName = "dtCheque"
        tsCheque.AlternatingBackColor = Color.LightGray
        'inicia la creacion de columnas
        'creamos una nueva columna de tipo numerico
        Dim LineaTextBox As New DataGridTextBoxColumn
        'indicamos con FFON cual campo de la tabla para esta columna
        LineaTextBox.MappingName = "Linea"
        LineaTextBox.HeaderText = "Linea"
        LineaTextBox.Width = 0
        'se usa la comumna para la grilla
        tsCheque.GridColumnStyles.Add(LineaTextBox)

        Dim BancoTextBox As New DataGridTextBoxColumn
        BancoTextBox.MappingName = "Banco"
        BancoTextBox.HeaderText = "Banco"
        BancoTextBox.Width = 100
        tsCheque.GridColumnStyles.Add(BancoTextBox)

        Dim NumeroTextBox As New DataGridTextBoxColumn
        NumeroTextBox.MappingName = "Numero"
        NumeroTextBox.HeaderText = "Numero"
        NumeroTextBox.Width = 110
        tsCheque.GridColumnStyles.Add(NumeroTextBox)

        Dim VctoTextBox As New DataGridTextBoxColumn
        VctoTextBox.MappingName = "Vencimiento"
        VctoTextBox.HeaderText = "Vcto"
        VctoTextBox.Width = 95
        tsCheque.GridColumnStyles.Add(VctoTextBox)
        tsCheque.SelectionBackColor = Color.PaleGreen
        ' se asigna la grilla de estilo a la grilla
        dgCheque.ReadOnly = True
        dgCheque.TableStyles.Clear()
        dgCheque.TableStyles.Add(tsCheque)
    End Sub

    ''' <summary>
    ''' Each failed check switches to TabPage3 and sets aceptar to False, which makes
    ''' AgregarFormaCobro stop. The bank and state codes are read from the Tag properties, not from
    ''' the typed text.
    ''' </summary>
    Private Sub AgregarCheque()
        If TextBox30.Text.Trim = "" Then
            TabControl1.SelectedTab = TabPage3
            Mensajes("Ingrese un Banco")
            aceptar = False
            TextBox30.Focus()
            Exit Sub
        End If
        If TextBox27.Text.Trim = "" Then
            TabControl1.SelectedTab = TabPage3
            Mensajes("Ingrese un Numero")
            aceptar = False
            TextBox27.Focus()
            Exit Sub
        End If
        If TextBox29.Text.Trim = "" Then
            TabControl1.SelectedTab = TabPage3
            Mensajes("Ingrese un Estado")
            aceptar = False
            TextBox29.Focus()
            Exit Sub
        End If
        If TextBox26.Text.Trim = "" Then
            TabControl1.SelectedTab = TabPage3
            Mensajes("Ingrese un Librador")
            aceptar = False
            TextBox26.Focus()
            Exit Sub
        End If
        If TextBox28.Text.Trim = "" Then
            TabControl1.SelectedTab = TabPage3
            Mensajes("Ingrese un Vencimiento")
            aceptar = False
            TextBox28.Focus()
            Exit Sub
        End If
        codBanco = CLng(TextBox30.Tag)
        Banco = Label55.Text.Trim
        Cheque = TextBox27.Text.Trim
        Dim i As Integer
        ' A cheque counts as repeated when both bank code and number match. In edit mode the row
        ' of the line being edited is skipped, so saving an unchanged cheque passes. Example: with
        ' bank 5 number "123" present, entering bank 5 "123" is rejected and bank 6 "123" is
        ' accepted.
        For i = 0 To dtCheque.Rows.Count - 1
            If modificarCheque = True Then
                If dtFormaCobro.Rows(lineaCobro).Item("Linea") <> dtCheque.Rows(i).Item("Linea") Then
                    If codBanco = dtCheque.Rows(i).Item("CodBanco") Then
                        If Cheque = dtCheque.Rows(i).Item("Numero") Then
                            TabControl1.SelectedTab = TabPage3
                            Mensajes("Ya ha ingresado este Cheque")
                            aceptar = False
                            TextBox27.Focus()
                            Exit Sub
                        End If
                    End If
                End If
            Else
                If codBanco = dtCheque.Rows(i).Item("CodBanco") Then
                    If Cheque = dtCheque.Rows(i).Item("Numero") Then
                        TabControl1.SelectedTab = TabPage3
                        Mensajes("Ya ha ingresado este Cheque")
                        aceptar = False
                        TextBox27.Focus()
                        Exit Sub
                    End If
                End If
            End If
        Next
        codEstado = CLng(TextBox29.Tag)
        Librador = TextBox26.Text.Trim
        Fecha = TextBox28.Text.Trim
        ' The boxes can be cleared before MakeDatasetCheque because the row is built from the
        ' fields just filled, not from the text boxes.
        LimpiarCheque()
        MakeDatasetCheque()
        MakeStyleCheque()
        MostrarDataGridCaja()
    End Sub

    ''' <summary>
    ''' Deletes the cheque whose Linea matches the payment row at index lineaCobro, so it has to run
    ''' before that payment row is deleted; the key allows at most one match, hence Exit For.
    ''' </summary>
    Private Sub EliminaCheque()
        Dim Linea_aux As Integer
        Dim i As Integer
        Linea_aux = dtFormaCobro.Rows(lineaCobro).Item("Linea")
        For i = 0 To dtCheque.Rows.Count - 1
            If dtCheque.Rows(i).Item("Linea") = Linea_aux Then
                dtCheque.Rows(i).Delete()
                Exit For
            End If
        Next
        modificarCheque = False
    End Sub
    ''' <summary>
    ''' Same as EliminaCheque but with the payment row index passed in, as
    ''' EliminarFormaCobroParaModificar's backward loop needs.
    ''' </summary>
    Private Sub EliminaChequeParaModificar(ByVal LineaElimina As Integer)
        Dim Linea_aux As Integer
        Dim i As Integer
        Linea_aux = dtFormaCobro.Rows(LineaElimina).Item("Linea")
        For i = 0 To dtCheque.Rows.Count - 1
            If dtCheque.Rows(i).Item("Linea") = Linea_aux Then
                dtCheque.Rows(i).Delete()
                Exit For
            End If
        Next
        modificarCheque = False
    End Sub

    ''' <summary>
    ''' Loads the cheque of the selected payment line into the cheque tab through a primary-key
    ''' lookup, expecting such a cheque to exist. The bank number and the state number and
    ''' description are read again from BANCO and ESTADOCHEQUE by code, and the codes stay in Tag
    ''' for AgregarCheque.
    ''' </summary>
    Private Sub SeleccionaCheque()
        Dim drow As DataRow
        drow = dtCheque.Rows.Find(dtFormaCobro.Rows(lineaCobro).Item("Linea"))
        TextBox30.Tag = drow("CodBanco")
        TextBox30.Text = Principal.funcion.Descripcion_Tabla("NUMBANCO", "BANCO", "CODBANCO", TextBox30.Tag, Principal.EmpCodigo)
        Label55.Text = drow("Banco")
        TextBox27.Text = drow("Numero")
        TextBox29.Tag = drow("CodEstado")
        TextBox29.Text = Principal.funcion.Descripcion_Tabla("NUMESTADO", "ESTADOCHEQUE", "CODESTADO", TextBox29.Tag, Principal.EmpCodigo)
        Label51.Text = Principal.funcion.Descripcion_Tabla("DESESTADO", "ESTADOCHEQUE", "CODESTADO", TextBox29.Tag, Principal.EmpCodigo)
        TextBox26.Text = drow("Librador")
        TextBox28.Text = drow("Vencimiento")
    End Sub
    ''' <summary>
    ''' Same pattern as CargarCheque for cards: CODFORMACOBRO becomes Linea, and rows are appended
    ''' only while modificarTarjeta is False.
    ''' </summary>
    Private Sub CargarTarjeta()
        Dim dr As SqlDataReader
        MakeTableTarjeta()
        dtTarjeta.Rows.Clear()

        dr = sentVentasPunto.DsRecorrerTarjeta(Principal.funcion.Validar_Tabla("CODINGRESO", "CAJAFACTURASCOBRADAS", "CODVENTA = " & Val(TextBox1.Text) & " --", Val(TextBox1.Text), Principal.EmpCodigo))
        Try
            Do While dr.Read
                lineaCobro = dr.Item("CODFORMACOBRO")
                codTarjeta = dr.Item("CODTARJETA")
                TipoTarjeta = dr.Item("DESTARJETA")
                Tarjeta = dr.Item("NUMTARJETA")
                MakeDatasetTarjeta()
            Loop
            dgTarjeta.CaptionText = "Tarjetas"
        Catch ex As Exception
            MsgBox(ex.ToString)
        Finally
            dr.Close()
            MakeStyleTarjeta()
            MostrarDataGridCaja()
        End Try

    End Sub
    ''' <summary>
    ''' Fresh card table keyed on Linea, so a payment line can hold at most one card.
    ''' </summary>
    Private Sub MakeTableTarjeta()
        Dim LineaColumn As DataColumn
        Dim TarjCodTarjetaColumn As DataColumn
        Dim TarjTipoTarjetaColumn As DataColumn
        Dim TarjNumeroColumn As DataColumn
        dtTarjeta = New DataTable("dtTarjeta")
        dtTarjeta.Clear()
        LineaColumn = New DataColumn("Linea", GetType(Integer))
        TarjCodTarjetaColumn = New DataColumn("CodTarjeta", GetType(Integer))
        TarjTipoTarjetaColumn = New DataColumn("TipoTarjeta", GetType(String))
        TarjNumeroColumn = New DataColumn("Numero", GetType(String))
        dtTarjeta.Columns.Add(LineaColumn)
        Dim PrimaryKeyColumns(1) As DataColumn
        PrimaryKeyColumns(0) = LineaColumn
        dtTarjeta.PrimaryKey = PrimaryKeyColumns
        dtTarjeta.Columns.Add(TarjCodTarjetaColumn)
        dtTarjeta.Columns.Add(TarjTipoTarjetaColumn)
        dtTarjeta.Columns.Add(TarjNumeroColumn)
    End Sub
    ''' <summary>
    ''' In edit mode the card matching the Linea of the dtFormaCobro row at index lineaCobro is
    ''' updated, and its Linea is kept. Otherwise a row is appended with Linea = lineaCobro, set
    ''' before Add because the key refuses null.
    ''' </summary>
    Private Sub MakeDatasetTarjeta()
        If modificarTarjeta Then
            Dim i As Integer
            For i = 0 To dtTarjeta.Rows.Count - 1
                If dtFormaCobro.Rows(lineaCobro).Item("Linea") = dtTarjeta.Rows(i).Item("Linea") Then
                    dtTarjeta.Rows(i).Item("CodTarjeta") = codTarjeta
                    dtTarjeta.Rows(i).Item("TipoTarjeta") = TipoTarjeta
                    dtTarjeta.Rows(i).Item("Numero") = Tarjeta
                    Exit For
                End If
            Next
        Else
            Dim NewRow As System.Data.DataRow
            Dim CantRegistros As Integer
            CantRegistros = dtTarjeta.Rows.Count + 1
            NewRow = dtTarjeta.NewRow
            NewRow.Item("Linea") = lineaCobro
            dtTarjeta.Rows.Add(NewRow)
            dtTarjeta.Rows(CantRegistros - 1).Item("Linea") = lineaCobro
            dtTarjeta.Rows(CantRegistros - 1).Item("CodTarjeta") = codTarjeta
            dtTarjeta.Rows(CantRegistros - 1).Item("TipoTarjeta") = TipoTarjeta
            dtTarjeta.Rows(CantRegistros - 1).Item("Numero") = Tarjeta
        End If
    End Sub
    ''' <summary>
    ''' CodTarjeta is left unstyled, so it stays in the table but is hidden from the grid.
    ''' </summary>
    Private Sub MakeStyleTarjeta()
        Dim tsTarjeta As New DataGridTableStyle
        tsTarjeta.MappingName = "dtTarjeta"
        tsTarjeta.AlternatingBackColor = Color.LightGray
        'inicia la creacion de columnas
        'creamos una nueva columna de tipo numerico
        Dim LineaTextBox As New DataGridTextBoxColumn
        'indicamos con FFON cual campo de la tabla para esta columna
        LineaTextBox.MappingName = "Linea"
        LineaTextBox.HeaderText = "Linea"
        LineaTextBox.Width = 0
        'se usa la comumna para la grilla
        tsTarjeta.GridColumnStyles.Add(LineaTextBox)

        Dim TipoTarjetaTextBox As New DataGridTextBoxColumn
        TipoTarjetaTextBox.MappingName = "TipoTarjeta"
        TipoTarjetaTextBox.HeaderText = "Tipo"
        TipoTarjetaTextBox.Width = 150
        tsTarjeta.GridColumnStyles.Add(TipoTarjetaTextBox)

        Dim NumeroTextBox As New DataGridTextBoxColumn
        NumeroTextBox.MappingName = "Numero"
        NumeroTextBox.HeaderText = "Numero"
        NumeroTextBox.Width = 150
        tsTarjeta.GridColumnStyles.Add(NumeroTextBox)

        tsTarjeta.SelectionBackColor = Color.PaleGreen
        ' se asigna la grilla de estilo a la grilla
        dgTarjeta.ReadOnly = True
        dgTarjeta.TableStyles.Clear()
        dgTarjeta.TableStyles.Add(tsTarjeta)
    End Sub

End Class
End Namespace

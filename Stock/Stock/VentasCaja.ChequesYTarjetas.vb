' Keeps the payment lines of a cash sale, held in dtFormaCobro, together with their cheque and
' card details in dtCheque and dtTarjeta, which are linked to a payment line by its Linea number.
' AgregarFormaCobro checks the header inputs, picks a Linea, and then hands off by payment type to
' AgregarCheque, AgregarTarjeta or AgregarNotaCredito. Those check the detail inputs, copy them
' into shared fields such as codBanco, Cheque and Tarjeta, and call the MakeDataset methods, which
' read those fields. Only if the handler leaves aceptar True is the amount, converted into the
' sale currency, added to importeIngresado. The modificar flags choose between updating an
' existing detail row and adding a new one. lineaCobro serves as a new Linea value in some places
' and as a row position in dtFormaCobro in others.
Imports System.Data.SqlClient
Imports MetroFramework
Namespace stock
Partial Public Class VentasCaja
    Inherits System.Windows.Forms.Form
#Region "Funciones Propias"

#Region "Forma Cobro"

    Private Sub MakeStyleFormaCobro()
        'es el estilo que se le va a dar al datagrid'
        Dim strDataGridTextBoxColumn As System.Windows.Forms.DataGridTextBoxColumn
        Dim strDataGridTableStyle As New System.Windows.Forms.DataGridTableStyle()
        ' The style applies only because this MappingName matches the name of the DataTable that
        ' the grid shows.
        strDataGridTableStyle.MappingName = "dtFormaCobro"
        strDataGridTableStyle.AlternatingBackColor = Color.LightGray
        strDataGridTableStyle.AllowSorting = False

        'columna codigo'
        strDataGridTextBoxColumn = New System.Windows.Forms.DataGridTextBoxColumn()
        ' A width of 0 hides the Linea key column while keeping it bound.
        strDataGridTextBoxColumn.MappingName = "Linea"
        strDataGridTextBoxColumn.HeaderText = "Linea"
        strDataGridTextBoxColumn.Width = 0
        strDataGridTableStyle.GridColumnStyles.Add(strDataGridTextBoxColumn)

        strDataGridTextBoxColumn = New System.Windows.Forms.DataGridTextBoxColumn()
        strDataGridTextBoxColumn.MappingName = "FormaCobro"
        strDataGridTextBoxColumn.HeaderText = "Tipo"
        strDataGridTextBoxColumn.Width = 150
        strDataGridTableStyle.GridColumnStyles.Add(strDataGridTextBoxColumn)

        strDataGridTextBoxColumn = New System.Windows.Forms.DataGridTextBoxColumn()
        strDataGridTextBoxColumn.MappingName = "Moneda"
        strDataGridTextBoxColumn.HeaderText = "Moneda"
        strDataGridTextBoxColumn.Width = 150
        strDataGridTableStyle.GridColumnStyles.Add(strDataGridTextBoxColumn)

        strDataGridTextBoxColumn = New System.Windows.Forms.DataGridTextBoxColumn()
        strDataGridTextBoxColumn.MappingName = "ImporteFormaCobro"
        strDataGridTextBoxColumn.HeaderText = "Importe"
        strDataGridTextBoxColumn.Width = 200
        strDataGridTextBoxColumn.Alignment = HorizontalAlignment.Right
        strDataGridTableStyle.GridColumnStyles.Add(strDataGridTextBoxColumn)

        strDataGridTableStyle.SelectionBackColor = Color.PaleGreen
        DgFormaCobro.ReadOnly = True
        ' Clearing first lets this run on every refresh, because the collection will not hold two
        ' styles with the same MappingName.
        DgFormaCobro.TableStyles.Clear()
        DgFormaCobro.TableStyles.Add(strDataGridTableStyle)
    End Sub

    ''' <summary>
    ''' The header checks run in order: payment type, currency, both exchange rates, then amount.
    ''' The first failing check shows a message, moves focus to its field and stops.
    ''' </summary>
    Private Sub AgregarFormaCobro()
        If TextBox23.Text.Trim = "" Then
            Mensaje("Ingrese una Forma de cobro")
            TextBox23.Focus()
            Exit Sub
        End If

        If TextBox24.Text.Trim = "" Then
            Mensaje("Ingrese una Moneda")
            TextBox24.Focus()
            Exit Sub
        End If

        ' A zero exchange rate is rejected here, so the later division by a rate does not use a
        ' zero from this field.
        If CDec(TxtMoneda35.Text.Trim) = 0 Then
            Mensaje("Ingrese una cotizacion")
            TxtMoneda35.Focus()
            Exit Sub
        End If
        If CDec(TxtMoneda34.Text.Trim) = 0 Then
            Mensaje("Ingrese una cotizacion")
            TxtMoneda34.Focus()
            Exit Sub
        End If
        If CDec(TxtMoneda33.Text.Trim) = 0 Then
            Mensaje("Ingrese un Importe")
            TxtMoneda33.Focus()
            Exit Sub
        End If
        If modificarFormaCobro = False Then
            ' New lines are numbered one past the highest existing Linea; when editing, the
            ' selected line number is kept.
            ' This number becomes the Linea key that ties cheque and card rows to this payment
            ' line.
            lineaCobro = 1
            For Each filaCobro As DataRow In dtFormaCobro.Rows
                ' Rows marked Deleted are skipped because their values can no longer be read.
                If filaCobro.RowState <> DataRowState.Deleted AndAlso CInt(filaCobro.Item("Linea")) >= lineaCobro Then
                    lineaCobro = CInt(filaCobro.Item("Linea")) + 1
                End If
            Next
        End If

        ' The parsed rates and amount are passed back through TextoSQL. importeFormaCobro.Text is
        ' read again below as importeCobro.
        cotizacion1.TextoSQL(CDec(TxtMoneda35.Text))
        cotizacion2.TextoSQL(CDec(TxtMoneda34.Text))
        importeFormaCobro.TextoSQL(CDec(TxtMoneda33.Text))

        ' aceptar starts True, and a handler below sets it to False when its own checks fail.
        ' Payment codes other than CHE, TAR and NC match no Case and leave it True.
        aceptar = True

        Select Case TextBox23.Text
            Case "CHE"
                Call AgregarCheque()
            Case "TAR"
                Call AgregarTarjeta()
            Case "NC"
                Call AgregarNotaCredito()
        End Select

        If aceptar = True Then
            importeCobro = importeFormaCobro.Text
            ' If the payment currency equals the sale currency, the amount is added as it is.
            ' Otherwise it is converted: amount 100 with cotizacion1 20 and TxtMoneda1 4 gives
            ' 100*20/4 = 500, rounded to canDecimalesRedondeo decimals.
            If Me.Moneda = TextBox6.Text Then
                importeIngresado = importeIngresado + System.Math.Round(importeCobro, canDecimalesRedondeo)
            Else
                aux = CDec(cotizacion1.Text)
                importeAuxiliar = importeCobro * aux
                aux = CDec(TxtMoneda1.Text)
                importeIngresado = importeIngresado + System.Math.Round(importeAuxiliar / aux, canDecimalesRedondeo)
            End If
            TxtMoneda38.TextoSQL(importeIngresado)
            cmdEliminaFormaCobro.Enabled = False
            ' The inputs are cleared only after the amount has been taken from them. The grids are
            ' then rebuilt and restyled before the change is worked out again.
            Call LimpiarFormaCobro()
            Call MakeDatasetFormaCobro()
            Call MakeStyleFormaCobro()
            Call MostrarDataGridCaja()
            Call CalcularVuelto()
            TextBox23.Focus()
        End If

    End Sub

    ''' <summary>
    ''' Removes the payment line whose position in dtFormaCobro is in lineaCobro, along with its
    ''' cheque, card or credit-note detail, and then works out the entered total again from the
    ''' remaining rows.
    ''' </summary>
    Private Sub EliminarFormaCobro()
        Dim i As Integer

        ' A negative lineaCobro means no line is selected, so only the grid refresh and the button
        ' state below run.
        If lineaCobro >= 0 Then
            Dim x As MsgBoxResult = MsgBox("¿Está seguro de eliminar esta Forma de Cobro?", MsgBoxStyle.YesNo + MsgBoxStyle.Question, "Venta")
            If x = MsgBoxResult.Yes Then
                ' The detail row is removed before the payment row is deleted, because
                ' EliminaCheque and EliminaTarjeta read the Linea of
                ' dtFormaCobro.Rows(lineaCobro).
                Select Case dtFormaCobro.Rows(lineaCobro).Item("FormaCobro")
                    Case "CHE"
                        Call EliminaCheque()
                    Case "TAR"
                        Call EliminaTarjeta()
                    Case "NC"
                        Call EliminaNotaCredito()
                End Select
                dtFormaCobro.Rows(lineaCobro).Delete()
                ' The total is rebuilt from scratch rather than reduced, converting each row by
                ' its own Cotizacion1 and TxtMoneda1. For example, 50 at rate 2 over 1 adds 100.
                importeIngresado = 0
                Dim A As Integer = dtFormaCobro.Rows.Count - 1
                For i = 0 To A
                    cotizacion1.Text = dtFormaCobro.Rows(i).Item("Cotizacion1")
                    importeFormaCobro.Text = dtFormaCobro.Rows(i).Item("ImporteFormaCobro")
                    importeIngresado = importeIngresado + System.Math.Round(importeFormaCobro.Text * cotizacion1.Text / TxtMoneda1.Text, canDecimalesRedondeo)
                Next
                TxtMoneda38.Text = importeIngresado
                TxtMoneda38.TextoSQL(TxtMoneda38.Text)
                Call CalcularVuelto()
            Else
                ' If the user declines, the grid row Linea is deselected and nothing is removed.
                DgFormaCobro.UnSelect(Linea)
            End If
            ' Whether or not the user confirmed, every edit mode is turned off and the inputs are
            ' cleared, so the next Agregar call adds a new line.
            modificarFormaCobro = False
            modificarCheque = False
            modificarTarjeta = False
            modificarNotaCredito = False
            Call LimpiarFormaCobro()
            Call LimpiarCheque()
            Call LimpiarTarjeta()
        End If
        Call MostrarDataGridCaja()
        ' The accept button is enabled only while detVentas has at least one row.
        If detVentas.Rows.Count <> 0 Then
            cmdAceptaFormaCobro.Enabled = True
        Else
            cmdAceptaFormaCobro.Enabled = False
        End If

        TextBox23.Focus()
        cmdEliminaFormaCobro.Enabled = False
    End Sub

#End Region

#Region "Cheque"

    ''' <summary>
    ''' Reloads dtCheque from the database for the sale number in TextBox1. Each result row is
    ''' copied into the shared cheque fields and then appended by MakeDatasetCheque.
    ''' </summary>
    Private Sub CargarCheque()
        Dim i As Integer
        Dim ds As DataTable
        ds = sentVentas.DsRecorrerCheque(sentFuncion.Validar_Tabla("CODINGRESO", "CAJAFACTURASCOBRADAS", "CODVENTA = " & Val(TextBox1.Text) & " --", Val(TextBox1.Text), Principal.EmpCodigo))

        dtCheque.Rows.Clear()
        Try
            For i = 0 To ds.Rows.Count - 1
                ' CODFORMACOBRO becomes lineaCobro, which MakeDatasetCheque stores as the row's
                ' Linea. Rows are appended only while modificarCheque is False; otherwise each row
                ' updates an existing line.
                lineaCobro = ds.Rows(i).Item("CODFORMACOBRO")
                codBanco = ds.Rows(i).Item("CODBANCO")
                Banco = ds.Rows(i).Item("DESBANCO")
                Cheque = ds.Rows(i).Item("NUMCHEQUE")
                codEstado = ds.Rows(i).Item("CODESTADO")
                Librador = ds.Rows(i).Item("LIBRADOR")
                Fecha = ds.Rows(i).Item("VENCIMIENTO")
                MakeDatasetCheque()
            Next
        Catch ex As Exception
            MsgBox(ex.ToString)
        Finally
            MakeStyleCheque()
            MostrarDataGridCaja()
        End Try
    End Sub

    ''' <summary>
    ''' Builds an empty dtCheque with Linea as its primary key. This makes Rows.Find in
    ''' SeleccionaCheque work, and a second cheque with the same Linea fails with a constraint
    ''' error.
    ''' </summary>
    Private Sub MakeTableCheque()
        Dim DtColumn As System.Data.DataColumn
        Dim DtPrimaryKey(1) As System.Data.DataColumn
        dtCheque = New DataTable("dtCheque")
        dtCheque.Clear()

        'Creamos la columna numeracion.
        DtColumn = New DataColumn("Linea", GetType(System.Int32))
        Dim DtColumnCodBanco As New DataColumn("CodBanco", GetType(System.Int32))
        Dim DtColumnBanco As New DataColumn("Banco", GetType(System.String))
        Dim DtColumnNumero As New DataColumn("Numero", GetType(System.String))
        Dim DtColumnCodEstado As New DataColumn("CodEstado", GetType(System.Int32))
        Dim DtColumnLibrador As New DataColumn("Librador", GetType(System.String))
        ' The due date is stored as text, exactly as typed in TextBox28.
        Dim DtColumnVencimiento As New DataColumn("Vencimiento", GetType(System.String))

        'Añadimos columna a la tabla.
        dtCheque.Columns.Add(DtColumn)
        DtPrimaryKey(0) = DtColumn
        dtCheque.PrimaryKey = DtPrimaryKey

        dtCheque.Columns.Add(DtColumnCodBanco)
        dtCheque.Columns.Add(DtColumnBanco)
        dtCheque.Columns.Add(DtColumnNumero)
        dtCheque.Columns.Add(DtColumnCodEstado)
        dtCheque.Columns.Add(DtColumnLibrador)
        dtCheque.Columns.Add(DtColumnVencimiento)
    End Sub

    ''' <summary>
    ''' Writes the shared cheque fields into dtCheque. In edit mode it overwrites the row whose
    ''' Linea matches the selected payment line. Otherwise it appends a row whose Linea is
    ''' lineaCobro.
    ''' </summary>
    Private Sub MakeDatasetCheque()
        '------------------------------------------------------------
        Dim i As Integer
        Dim dtRow As DataRow
        Dim Indice As Integer

        If modificarCheque Then
            Dim A As Integer = dtCheque.Rows.Count - 1
            For i = 0 To A
                ' Here lineaCobro is a row position in dtFormaCobro, and that row's Linea finds
                ' the cheque. Only the first match is changed, and if none matches nothing is
                ' written.
                If dtFormaCobro.Rows(lineaCobro).Item("Linea") = dtCheque.Rows(i).Item("Linea") Then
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
            ' Rows.Add always appends, so the new row sits at position Count: with 2 rows, Indice
            ' is 3 and Rows(2) is the new row.
            Indice = dtCheque.Rows.Count + 1
            dtRow = dtCheque.NewRow
            ' Linea is filled before Add because a primary key column cannot be null when the row
            ' joins the table.
            dtRow.Item("Linea") = lineaCobro
            dtCheque.Rows.Add(dtRow)
            dtCheque.Rows(Indice - 1).Item("Linea") = lineaCobro
            dtCheque.Rows(Indice - 1).Item("CodBanco") = codBanco
            dtCheque.Rows(Indice - 1).Item("Banco") = Banco
            dtCheque.Rows(Indice - 1).Item("Numero") = Cheque
            dtCheque.Rows(Indice - 1).Item("CodEstado") = codEstado
            dtCheque.Rows(Indice - 1).Item("Librador") = Librador
            dtCheque.Rows(Indice - 1).Item("Vencimiento") = Fecha
        End If
    End Sub

    ''' <summary>
    ''' Hides the Linea key and shows only bank, number and due date. CodBanco, CodEstado and
    ''' Librador stay in the table but get no grid column.
    ''' </summary>
    Private Sub MakeStyleCheque()
        'es el estilo que se le va a dar al datagrid'
        Dim strDataGridTextBoxColumn As System.Windows.Forms.DataGridTextBoxColumn
        'tabla estilo'
        Dim strDataGridTableStyle As New System.Windows.Forms.DataGridTableStyle()
        ' nombre de la tabla a asosiar es la qe
        strDataGridTableStyle.MappingName = "dtCheque"
        strDataGridTableStyle.AlternatingBackColor = Color.LightGray

        'columna codigo'
        strDataGridTextBoxColumn = New System.Windows.Forms.DataGridTextBoxColumn()
        strDataGridTextBoxColumn.MappingName = "Linea"
        strDataGridTextBoxColumn.HeaderText = "Linea"
        strDataGridTextBoxColumn.Width = 0
        strDataGridTableStyle.GridColumnStyles.Add(strDataGridTextBoxColumn)


        strDataGridTextBoxColumn = New System.Windows.Forms.DataGridTextBoxColumn()
        strDataGridTextBoxColumn.MappingName = "Banco"
        strDataGridTextBoxColumn.HeaderText = "Banco"
        strDataGridTextBoxColumn.Width = 300
        strDataGridTableStyle.GridColumnStyles.Add(strDataGridTextBoxColumn)

        strDataGridTextBoxColumn = New System.Windows.Forms.DataGridTextBoxColumn()
        strDataGridTextBoxColumn.MappingName = "Numero"
        strDataGridTextBoxColumn.HeaderText = "Numero"
        strDataGridTextBoxColumn.Width = 300
        strDataGridTableStyle.GridColumnStyles.Add(strDataGridTextBoxColumn)


        strDataGridTextBoxColumn = New System.Windows.Forms.DataGridTextBoxColumn()
        strDataGridTextBoxColumn.MappingName = "Vencimiento"
        strDataGridTextBoxColumn.HeaderText = "Vencimiento"
        strDataGridTextBoxColumn.Width = 200
        strDataGridTableStyle.GridColumnStyles.Add(strDataGridTextBoxColumn)

        strDataGridTableStyle.SelectionBackColor = Color.PaleGreen
        dgCheque.ReadOnly = True
        dgCheque.TableStyles.Clear()
        dgCheque.TableStyles.Add(strDataGridTableStyle)

    End Sub

    ''' <summary>
    ''' Checks the cheque inputs, rejects a repeated bank and number pair, and copies the values
    ''' into the shared fields for MakeDatasetCheque. Every failure sets aceptar to False so that
    ''' AgregarFormaCobro does not count the amount.
    ''' </summary>
    Private Sub AgregarCheque()
        Dim i As Integer

        If TextBox31.Text.Trim = "" Then
            ' Each failed check switches to the cheque tab first, so that the field being focused
            ' is visible.
            TabControl1.SelectedTab = TabPage3
            Mensaje("Ingrese un Banco")
            aceptar = False
            TextBox31.Focus()
            Exit Sub
        End If

        If TextBox27.Text.Trim = "" Then
            TabControl1.SelectedTab = TabPage3
            Mensaje("Ingrese un Numero")
            aceptar = False
            TextBox27.Focus()
            Exit Sub
        End If
        If TextBox30.Text.Trim = "" Then
            TabControl1.SelectedTab = TabPage3
            Mensaje("Ingrese un Estado")
            aceptar = False
            TextBox30.Focus()
            Exit Sub
        End If

        If TextBox26.Text.Trim = "" Then
            TabControl1.SelectedTab = TabPage3
            Mensaje("Ingrese un Librador")
            aceptar = False
            TextBox26.Focus()
            Exit Sub
        End If

        If TextBox28.Text.Trim = "" Then
            TabControl1.SelectedTab = TabPage3
            Mensaje("Ingrese un Vencimiento")
            aceptar = False
            TextBox28.Focus()
            Exit Sub
        End If

        ' The bank and state codes come from the Tag of their text boxes. The bank name comes from
        ' Label67, not from the text box.
        codBanco = TextBox31.Tag
        Banco = Label67.Text.Trim
        Cheque = TextBox27.Text.Trim
        ' A cheque counts as a duplicate when both CodBanco and Numero match an existing row. In
        ' edit mode the row of the line being edited is skipped, so saving it unchanged is
        ' allowed.
        For i = 0 To dtCheque.Rows.Count - 1
            If modificarCheque Then
                If dtFormaCobro.Rows(lineaCobro).Item("Linea") <> dtCheque.Rows(i).Item("Linea") Then
                    If codBanco = dtCheque.Rows(i).Item("CodBanco") Then
                        If Cheque = dtCheque.Rows(i).Item("Numero") Then
                            TabControl1.SelectedTab = TabPage3
                            Mensaje("Ya ha ingresado este Cheque")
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
                        Mensaje("Ya ha ingresado este Cheque")
                        aceptar = False
                        TextBox27.Focus()
                        Exit Sub
                    End If
                End If
            End If

        Next i

        codEstado = TextBox30.Tag
        Librador = TextBox26.Text.Trim
        Fecha = TextBox28.Text.Trim     'fecha'

        ' The inputs can be cleared before MakeDatasetCheque because every value it needs has
        ' already been copied into fields.
        Call LimpiarCheque()
        Call MakeDatasetCheque()
        Call MakeStyleCheque()
        Call MostrarDataGridCaja()
    End Sub

    ''' <summary>
    ''' Removes the cheque tied to the Linea of the selected payment line and ends cheque edit mode.
    ''' </summary>
    Private Sub EliminaCheque()
        Dim i As Integer
        Dim lineaFormaCobro As Integer = dtFormaCobro.Rows(lineaCobro).Item("Linea")
        Dim A As Integer = dtCheque.Rows.Count - 1

        For i = 0 To A
            If dtCheque.Rows(i).Item("Linea") = lineaFormaCobro Then
                dtCheque.Rows(i).Delete()
                ' Exit For matters here: Delete removes a row still in Added state from Rows at
                ' once, which shifts the later rows. Going on up to the upper bound worked out
                ' earlier could then index past the end.
                Exit For
            End If
        Next i
        modificarCheque = False
    End Sub

    ''' <summary>
    ''' Fills the cheque inputs from the cheque row of the selected payment line, so a cheque row
    ''' must exist for that Linea. Bank number, state number and state description are looked up
    ''' again by code, while the bank name is taken from the stored row.
    ''' </summary>
    Private Sub SeleccionaCheque()
        Dim RowProducto As DataRow
        RowProducto = dtCheque.Rows.Find(dtFormaCobro.Rows(lineaCobro).Item("Linea"))
        TextBox31.Tag = RowProducto("CodBanco")
        TextBox31.Text = sentFuncion.Descripcion_Tabla("NUMBANCO", "BANCO", "CODBANCO", TextBox31.Tag, Principal.EmpCodigo)
        Label67.Text = RowProducto("Banco")
        TextBox27.Text = RowProducto("Numero")
        TextBox30.Tag = RowProducto("CodEstado")
        TextBox30.Text = sentFuncion.Descripcion_Tabla("NUMESTADO", "ESTADOCHEQUE", "CODESTADO", TextBox30.Tag, Principal.EmpCodigo)
        Label63.Text = sentFuncion.Descripcion_Tabla("DESESTADO", "ESTADOCHEQUE", "CODESTADO", TextBox30.Tag, Principal.EmpCodigo)
        TextBox26.Text = RowProducto("Librador")
        TextBox28.Text = RowProducto("Vencimiento")
    End Sub

#End Region

#Region "Tarjeta"

    ''' <summary>
    ''' Same loading flow as CargarCheque, for dtTarjeta. Rows are appended or updated depending on
    ''' modificarTarjeta, and the grid is restyled and refreshed even after an error.
    ''' </summary>
    Private Sub CargarTarjeta()
        Dim i As Integer
        Dim ds As DataTable
        ds = sentVentas.DsRecorrerTarjeta(sentFuncion.Validar_Tabla("CODINGRESO", "CAJAFACTURASCOBRADAS", "CODVENTA = " & Val(TextBox1.Text) & " --", Val(TextBox1.Text), Principal.EmpCodigo))

        dtTarjeta.Rows.Clear()
        Try
            For i = 0 To ds.Rows.Count - 1
                lineaCobro = ds.Rows(i).Item("CODFORMACOBRO")
                codTarjeta = ds.Rows(i).Item("CODTARJETA")
                TipoTarjeta = ds.Rows(i).Item("DESTARJETA")
                Tarjeta = ds.Rows(i).Item("NUMTARJETA")
                MakeDatasetTarjeta()
            Next
        Catch ex As Exception
            MsgBox(ex.ToString)
        Finally
            MakeStyleTarjeta()
            MostrarDataGridCaja()
        End Try
    End Sub

    ''' <summary>
    ''' Builds an empty dtTarjeta keyed on Linea, so each payment line holds at most one card row
    ''' and SeleccionaTarjeta can use Rows.Find.
    ''' </summary>
    Private Sub MakeTableTarjeta()
        Dim DtColumn As System.Data.DataColumn
        Dim DtPrimaryKey(1) As System.Data.DataColumn
        dtTarjeta = New DataTable("dtTarjeta")
        dtTarjeta.Clear()

        'Creamos la columna numeracion.
        DtColumn = New DataColumn("Linea", GetType(System.Int32))
        Dim DtColumnCodTarjeta As New DataColumn("CodTarjeta", GetType(System.Int32))
        Dim DtColumnTipoTarjeta As New DataColumn("TipoTarjeta", GetType(System.String))
        Dim DtColumnNumero As New DataColumn("Numero", GetType(System.String))

        'Añadimos columna a la tabla.
        dtTarjeta.Columns.Add(DtColumn)
        DtPrimaryKey(0) = DtColumn
        dtTarjeta.PrimaryKey = DtPrimaryKey

        dtTarjeta.Columns.Add(DtColumnCodTarjeta)
        dtTarjeta.Columns.Add(DtColumnTipoTarjeta)
        dtTarjeta.Columns.Add(DtColumnNumero)
    End Sub

    ''' <summary>
    ''' Card version of MakeDatasetCheque. In edit mode it updates the row matching the Linea of
    ''' dtFormaCobro.Rows(lineaCobro). Otherwise it appends a row with Linea set to lineaCobro
    ''' before Add, which the primary key requires.
    ''' </summary>
    Private Sub MakeDatasetTarjeta()
        '------------------------------------------------------------
        Dim i As Integer
        Dim dtRow As DataRow
        Dim Indice As Integer

        If modificarTarjeta Then
            Dim A As Integer = dtTarjeta.Rows.Count - 1
            For i = 0 To A
                If dtFormaCobro.Rows(lineaCobro).Item("Linea") = dtTarjeta.Rows(i).Item("Linea") Then
                    dtTarjeta.Rows(i).Item("CodTarjeta") = codTarjeta
                    dtTarjeta.Rows(i).Item("TipoTarjeta") = TipoTarjeta
                    dtTarjeta.Rows(i).Item("Numero") = Tarjeta
                    Exit For
                End If
            Next
        Else
            ' As with cheques, the new row is at position Rows.Count before the Add, so Indice - 1
            ' points to it.
            Indice = dtTarjeta.Rows.Count + 1
            dtRow = dtTarjeta.NewRow
            dtRow.Item("Linea") = lineaCobro
            dtTarjeta.Rows.Add(dtRow)
            dtTarjeta.Rows(Indice - 1).Item("Linea") = lineaCobro
            dtTarjeta.Rows(Indice - 1).Item("CodTarjeta") = codTarjeta
            dtTarjeta.Rows(Indice - 1).Item("TipoTarjeta") = TipoTarjeta
            dtTarjeta.Rows(Indice - 1).Item("Numero") = Tarjeta
        End If
    End Sub

    ''' <summary>
    ''' Hides Linea and shows the card type and number. CodTarjeta stays in the table only.
    ''' </summary>
    Private Sub MakeStyleTarjeta()
        'es el estilo que se le va a dar al datagrid'
        Dim strDataGridTextBoxColumn As System.Windows.Forms.DataGridTextBoxColumn
        'tabla estilo'
        Dim strDataGridTableStyle As New System.Windows.Forms.DataGridTableStyle()
        'nombre de la tabla a asosiar es la qe
        strDataGridTableStyle.MappingName = "dtTarjeta"
        strDataGridTableStyle.AlternatingBackColor = Color.LightGray

        'columna codigo'
        strDataGridTextBoxColumn = New System.Windows.Forms.DataGridTextBoxColumn()
        strDataGridTextBoxColumn.MappingName = "Linea"
        strDataGridTextBoxColumn.HeaderText = "Linea"
        strDataGridTextBoxColumn.Width = 0
        strDataGridTableStyle.GridColumnStyles.Add(strDataGridTextBoxColumn)


        strDataGridTextBoxColumn = New System.Windows.Forms.DataGridTextBoxColumn()
        strDataGridTextBoxColumn.MappingName = "TipoTarjeta"
        strDataGridTextBoxColumn.HeaderText = "Tipo"
        strDataGridTextBoxColumn.Width = 300
        strDataGridTableStyle.GridColumnStyles.Add(strDataGridTextBoxColumn)

        strDataGridTextBoxColumn = New System.Windows.Forms.DataGridTextBoxColumn()
        strDataGridTextBoxColumn.MappingName = "Numero"
        strDataGridTextBoxColumn.HeaderText = "Numero"
        strDataGridTextBoxColumn.Width = 300
        strDataGridTableStyle.GridColumnStyles.Add(strDataGridTextBoxColumn)

        strDataGridTableStyle.SelectionBackColor = Color.PaleGreen
        dgTarjeta.ReadOnly = True
        dgTarjeta.TableStyles.Clear()
        dgTarjeta.TableStyles.Add(strDataGridTableStyle)

    End Sub

    ''' <summary>
    ''' Checks the card type and number, then rejects a card whose CodTarjeta and Numero both match
    ''' an existing row. Failures set aceptar to False and switch to the card tab.
    ''' </summary>
    Private Sub AgregarTarjeta()
        Dim i As Integer

        If TextBox33.Text.Trim = "" Then
            TabControl1.SelectedTab = TabPage4
            Mensaje("Ingrese un Tipo de Tarjeta")
            aceptar = False
            TextBox33.Focus()
            Exit Sub
        End If

        If TextBox32.Text.Trim = "" Then
            TabControl1.SelectedTab = TabPage4
            Mensaje("Ingrese un Numero")
            aceptar = False
            TextBox32.Focus()
            Exit Sub
        End If
        codTarjeta = TextBox33.Tag
        TipoTarjeta = Label68.Text.Trim
        Tarjeta = TextBox32.Text.Trim
        For i = 0 To dtTarjeta.Rows.Count - 1
            ' In edit mode the row belonging to the line being edited is left out of the duplicate
            ' check. When not editing, every row is compared.
            If codTarjeta = dtTarjeta.Rows(i).Item("CodTarjeta") AndAlso (Not modificarTarjeta OrElse dtFormaCobro.Rows(lineaCobro).Item("Linea") <> dtTarjeta.Rows(i).Item("Linea")) Then
                If Tarjeta = dtTarjeta.Rows(i).Item("Numero") Then
                    TabControl1.SelectedTab = TabPage4
                    Mensaje("Ya ha ingresado esta Tarjeta")
                    aceptar = False
                    TextBox32.Focus()
                    Exit Sub
                End If
            End If
        Next i
        ' The values are already in codTarjeta, TipoTarjeta and Tarjeta, so clearing the inputs
        ' before MakeDatasetTarjeta loses nothing.
        Call LimpiarTarjeta()
        Call MakeDatasetTarjeta()
        Call MakeStyleTarjeta()
        Call MostrarDataGridCaja()
    End Sub

    ''' <summary>
    ''' Deletes the first card row whose Linea matches the selected payment line, stopping at once
    ''' for the same index reason as EliminaCheque. Unlike that method it leaves modificarTarjeta as
    ''' it is; EliminarFormaCobro turns it off afterwards.
    ''' </summary>
    Private Sub EliminaTarjeta()
        Dim i As Integer
        Dim lineaFormaCobro As Integer = dtFormaCobro.Rows(lineaCobro).Item("Linea")
        Dim A As Integer = dtTarjeta.Rows.Count - 1

        For i = 0 To A
            If dtTarjeta.Rows(i).Item("Linea") = lineaFormaCobro Then
                dtTarjeta.Rows(i).Delete()
                Exit For
            End If
        Next i
    End Sub

    ''' <summary>
    ''' Fills the card inputs from the card row of the selected line, which must exist. Both the
    ''' type number and its description are looked up again from TIPOTARJETA by code, instead of
    ''' using the stored TipoTarjeta.
    ''' </summary>
    Private Sub SeleccionaTarjeta()
        Dim RowProducto As DataRow
        RowProducto = dtTarjeta.Rows.Find(dtFormaCobro.Rows(lineaCobro).Item("Linea"))
        TextBox33.Tag = RowProducto("CodTarjeta")
        TextBox33.Text = sentFuncion.Descripcion_Tabla("NUMTIPOTARJE", "TIPOTARJETA", "CODTARJETA", TextBox33.Tag, Principal.EmpCodigo)
        Label68.Text = sentFuncion.Descripcion_Tabla("DESTARJETA", "TIPOTARJETA", "CODTARJETA", TextBox33.Tag, Principal.EmpCodigo)
        TextBox32.Text = RowProducto("Numero")
    End Sub

#End Region

#End Region
End Class
End Namespace

' Keeps the payment side of a point-of-sale form: it loads a sale's stored payments and cheques
' into in-memory tables, adds and deletes entries, and shows them in read-only grids.
' AgregarFormaCobro checks the entry, works out the line number, and sends cheque, card and
' credit-note codes to their detail routines. Those routines can clear aceptar to stop the add. It
' then adds the amount to importeIngresado in the sale currency and writes the row through
' MakeDatasetFormaCobro. The methods share form-level state: lineaCobro, the modificar* flags,
' aceptar, the running total and the field values that the MakeDataset routines read. Cheque rows
' are tied to payment rows by equal Linea values.
Imports System.Data.SqlClient
Imports WinPopup.clasepopup


Namespace stock
Partial Public Class VentasPunto
    Inherits System.Windows.Forms.Form


    ''' <summary>
    ''' Passes the selected tab index with parallel arrays of grids and tables in the same order
    ''' (payments, cheques, cards, credit notes). Only the first tab puts focus back on the
    ''' payment-method box. Any exception is swallowed, so a failed refresh leaves the grids as they
    ''' were.
    ''' </summary>
    Private Sub MostrarDataGridCaja()
        Try
            MostrarCobros(TabControl1.SelectedIndex, {dgFormaCobro, dgCheque, dgTarjeta, dgNotaCredito}, {dtFormaCobro, dtCheque, dtTarjeta, dtNotaCredito})
            If TabControl1.SelectedIndex = 0 Then TextBox23.Focus()
        Catch ex As Exception
        End Try
    End Sub

#Region "RecorrerCobros"

    ''' <summary>
    ''' Rebuilds dtFormaCobro from the stored payments of the sale numbered in TextBox1. Each record
    ''' sets the shared fields and is appended through MakeDatasetFormaCobro, and the total is
    ''' summed at the same time.
    ''' </summary>
    Private Sub CargarFormaCobro()
        dtFormaCobro.Rows.Clear() 'Para que no se dupliquen los datos
        Dim dr As SqlDataReader
        dr = sentVentasPunto.DsRecorrerFormasCobro(sentFuncion.Validar_Tabla("CODINGRESO", "CAJAFACTURASCOBRADAS", "CODVENTA = " & Val(TextBox1.Text) & " --", Val(TextBox1.Text), Principal.EmpCodigo))
        Try
            ' The total restarts at zero so that it covers only the loaded records.
            importeIngresado = 0
            Do While dr.Read()
                lineaCobro = dr("CODFORMACOBRO")
                codForCobro = dr("CODFORCOBRO")
                FormaCobro = dr("NUMFORCOBRO")
                codmoneda = dr("CODMONEDA")
                Moneda = dr("MONEDA")
                ' Runs once per record, after codmoneda and Moneda are set and before the amounts
                ' go into the text controls.
                Call DecimalMonedaCobro()
                cotizacion1.Text = dr("COTIZACION1")
                cotizacion1.TextoSQL(cotizacion1.Text)
                cotizacion2.Text = dr("COTIZACION2")
                cotizacion2.TextoSQL(cotizacion2.Text)
                importeFormaCobro.Text = dr("IMPORTEFORMACOBRO")
                Call importeFormaCobro.TextoSQL(importeFormaCobro.Text)
                importeCobro = importeFormaCobro.Text
                ' Amounts in the sale currency (TextBox6) are added as they are. Other currencies
                ' are converted as amount × Cotizacion1 ÷ TxtMoneda1, for example 100 × 20 ÷ 40 =
                ' 50. Each line is rounded to canDecimalesRedondeo before it is added.
                If Moneda = TextBox6.Text Then
                    importeIngresado += Math.Round(importeCobro, canDecimalesRedondeo)
                Else
                    aux = cotizacion1.Text
                    importeAuxiliar = importeCobro * aux
                    aux = TxtMoneda1.Text
                    importeIngresado += Math.Round(importeAuxiliar / aux, canDecimalesRedondeo)
                End If

                ' modificarFormaCobro must be False here. Otherwise each record overwrites the row
                ' at position Linea instead of being appended.
                Call MakeDatasetFormaCobro()
            Loop
            TxtMoneda25.Text = importeIngresado
            TxtMoneda25.TextoSQL(TxtMoneda25.Text)
            dgFormaCobro.CaptionText = "Formas de Cobro"
        Catch f As Exception
            MsgBox(f.ToString)
        Finally
            ' The reader is closed and the grid restyled even when reading a record fails partway.
            dr.Close()
            MakeStyleFormaCobro()

        End Try
    End Sub

    ''' <summary>
    ''' Replaces dtFormaCobro with the table that FormasCobroVentaPunto returns.
    ''' </summary>
    Private Sub MakeTableFormaCobro()
        dtFormaCobro = FormasCobroVentaPunto()
    End Sub

    ''' <summary>
    ''' In modify mode this overwrites the row at position Linea and then clears all four modify
    ''' flags, so the next call appends. Otherwise it adds a new row stamped with lineaCobro.
    ''' </summary>
    Private Sub MakeDatasetFormaCobro()
        If modificarFormaCobro Then
            dtFormaCobro.Rows(Linea)("CodForCobro") = codForCobro
            dtFormaCobro.Rows(Linea)("FormaCobro") = FormaCobro
            dtFormaCobro.Rows(Linea)("CodMoneda") = codmoneda
            dtFormaCobro.Rows(Linea)("Moneda") = Moneda
            dtFormaCobro.Rows(Linea)("Cotizacion1") = cotizacion1.Text
            dtFormaCobro.Rows(Linea)("Cotizacion2") = cotizacion2.Text
            dtFormaCobro.Rows(Linea)("ImporteFormaCobro") = importeFormaCobro.Text
            modificarFormaCobro = False
            modificarCheque = False
            modificarTarjeta = False
            modificarNotaCredito = False
        Else
            ' Rows.Add puts the row at the end, so ctd - 1 is its index. With 3 existing rows, ctd
            ' is 4 and the new row sits at index 3.
            Dim ctd As Integer = dtFormaCobro.Rows.Count + 1
            Dim drO As DataRow
            drO = dtFormaCobro.NewRow()
            drO("Linea") = lineaCobro
            dtFormaCobro.Rows.Add(drO)
            dtFormaCobro.Rows(ctd - 1)("CodForCobro") = codForCobro
            dtFormaCobro.Rows(ctd - 1)("FormaCobro") = FormaCobro
            dtFormaCobro.Rows(ctd - 1)("CodMoneda") = codmoneda
            dtFormaCobro.Rows(ctd - 1)("Moneda") = Moneda
            dtFormaCobro.Rows(ctd - 1)("Cotizacion1") = cotizacion1.Text
            dtFormaCobro.Rows(ctd - 1)("Cotizacion2") = cotizacion2.Text
            dtFormaCobro.Rows(ctd - 1)("ImporteFormaCobro") = importeFormaCobro.Text
        End If

    End Sub

    ''' <summary>
    ''' The style only takes effect if its MappingName matches the TableName of the bound table. The
    ''' Linea column has zero width, so it stays hidden but still holds the value that links to
    ''' cheque rows.
    ''' </summary>
    Private Sub MakeStyleFormaCobro()
        Dim TS As New DataGridTableStyle
        TS.MappingName = "dtFormaCobro"
        TS.AlternatingBackColor = Color.LightGray


        Dim TCLinea As New DataGridTextBoxColumn
        TCLinea.MappingName = "Linea"
        TCLinea.HeaderText = "Linea"
        TCLinea.Width = 0
        TS.GridColumnStyles.Add(TCLinea)

        Dim TCForCobro As New DataGridTextBoxColumn
        TCForCobro.MappingName = "FormaCobro"
        TCForCobro.HeaderText = "Tipo"
        TCForCobro.Width = 60
        TS.GridColumnStyles.Add(TCForCobro)

        Dim TCMoneda As New DataGridTextBoxColumn
        TCMoneda.MappingName = "Moneda"
        TCMoneda.HeaderText = "Moneda"
        TCMoneda.Width = 80
        TS.GridColumnStyles.Add(TCMoneda)

        Dim TCImporteFormaCobro As New DataGridTextBoxColumn
        TCImporteFormaCobro.MappingName = "ImporteFormaCobro"
        TCImporteFormaCobro.HeaderText = "Importe"
        TCImporteFormaCobro.Width = 125
        TS.GridColumnStyles.Add(TCImporteFormaCobro)

        TS.SelectionBackColor = Color.PaleGreen

        dgFormaCobro.ReadOnly = True
        ' Clearing first avoids adding a second style with the same MappingName, which DataGrid
        ' rejects.
        dgFormaCobro.TableStyles.Clear()
        dgFormaCobro.TableStyles.Add(TS)

    End Sub

    ''' <summary>
    ''' Each failed check shows a message, focuses the field and leaves before anything changes.
    ''' Both exchange rates and the amount must be nonzero.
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
        If CDec(TxtMoneda30.Text.Trim) = 0 Then
            Mensaje("Ingrese una cotizacion")
            TxtMoneda30.Focus()
            Exit Sub
        End If
        If CDec(TxtMoneda29.Text.Trim) = 0 Then
            Mensaje("Ingrese una cotizacion")
            TxtMoneda29.Focus()
            Exit Sub
        End If
        If CDec(TxtMoneda28.Text.Trim) = 0 Then
            Mensaje("Ingrese un Importe")
            TxtMoneda28.Focus()
            Exit Sub
        End If

        ' A new line takes one past the highest Linea; when editing, lineaCobro keeps the selected
        ' line.
        If Not modificarFormaCobro Then
            lineaCobro = 1
            For Each filaCobro As DataRow In dtFormaCobro.Rows
                If filaCobro.RowState <> DataRowState.Deleted AndAlso CInt(filaCobro.Item("Linea")) >= lineaCobro Then lineaCobro = CInt(filaCobro.Item("Linea")) + 1
            Next
        End If
        ' The entry values are copied into the controls that MakeDatasetFormaCobro and the total
        ' calculation read.
        cotizacion1.Text = TxtMoneda30.Text
        cotizacion2.Text = TxtMoneda29.Text
        importeFormaCobro.Text = TxtMoneda28.Text
        ' aceptar starts True, and a detail routine sets it False when its own checks fail, which
        ' stops the add below.
        aceptar = True

        ' Any code starting with NC goes to the credit-note routine. Other codes add a payment row
        ' with no detail row.
        Select Case TextBox23.Text
            Case "CHE"
                Call AgregarCheque()
            Case "TAR"
                Call AgregarTarjeta()
            Case "NC"
                Call AgregarNotaCredito()
            Case "NC2"
                Call AgregarNotaCredito()
            Case Else
                If TextBox23.Text.Trim.StartsWith("NC", StringComparison.Ordinal) Then Call AgregarNotaCredito()
        End Select

        If Not aceptar Then Exit Sub
        ' This is the same conversion as in the load, using the Moneda field as already set. For
        ' example, 100 at rate 20 with TxtMoneda1 at 40 adds 50.
        importeCobro = importeFormaCobro.Text
        If Moneda = TextBox6.Text Then
            importeIngresado += Math.Round(importeCobro, canDecimalesRedondeo)
        Else
            aux = cotizacion1.Text
            importeAuxiliar = importeCobro * aux
            aux = TxtMoneda1.Text
            importeIngresado += Math.Round(importeAuxiliar / aux, canDecimalesRedondeo)
        End If

        TxtMoneda25.Text = importeIngresado
        TxtMoneda25.TextoSQL(TxtMoneda25.Text)

        ' The total is updated before the row is written. The grid is then restyled and refreshed,
        ' and the change due is worked out again.
        cmdEliminaFormaCobro.Enabled = False
        Call LimpiarFormaCobro()
        Call MakeDatasetFormaCobro()
        Call MakeStyleFormaCobro()
        Call MostrarDataGridCaja()
        Call CalcularVuelto()
        TextBox23.Focus()
    End Sub

    ''' <summary>
    ''' After a Yes, this deletes the linked detail row and then the payment row, and works out the
    ''' total again. On any other answer the grid row is unselected. Either way the modify flags are
    ''' reset and the entry fields are cleared.
    ''' </summary>
    Private Sub EliminarFormaCobro()
        Dim Fila As Integer
        Dim Mensaje As String
        If lineaCobro >= 0 Then
            Dim Opcion As New frmMensaje
            Opcion.Text = "Eliminar Factura ingresada"
            Opcion.lblMensaje.Text = "Esta seguro de eliminar" & vbCrLf & "esta Forma de Cobro?"
            Opcion.ShowDialog()
            If Opcion.DialogResult = Windows.Forms.DialogResult.Yes Then
                ' This local Mensaje hides the Mensaje method inside this routine and holds the
                ' payment code for the NC prefix test.
                Mensaje = dtFormaCobro.Rows(lineaCobro)("FormaCobro")
                Select Case dtFormaCobro.Rows(lineaCobro)("FormaCobro")
                    Case "CHE"
                        Call EliminaCheque()

                    Case "TAR"
                        Call EliminaTarjeta()

                    Case "NC"
                        Call EliminaNotaCredito()

                    Case "NC2"
                        Call EliminaNotaCredito()

                    Case Else
                        If Mensaje.StartsWith("NC", StringComparison.Ordinal) Then Call EliminaNotaCredito()
                End Select

                ' The row is deleted only after the detail routine has run, because EliminaCheque
                ' reads this row's Linea to find its cheque.
                dtFormaCobro.Rows(lineaCobro).Delete()
                importeIngresado = 0
                ' Every row is converted through its Cotizacion1 and TxtMoneda1, with no separate
                ' case for the sale currency. For example, 100 × 20 ÷ 40 adds 50.
                For Fila = 0 To dtFormaCobro.Rows.Count - 1
                    cotizacion1.Text = dtFormaCobro.Rows(Fila)("Cotizacion1")
                    importeFormaCobro.Text = dtFormaCobro.Rows(Fila)("ImporteFormaCobro")
                    importeIngresado += Math.Round((importeFormaCobro.Text * cotizacion1.Text / TxtMoneda1.Text), canDecimalesRedondeo)
                Next Fila

                TxtMoneda25.Text = importeIngresado
                TxtMoneda25.TextoSQL(TxtMoneda25.Text)
                CalcularVuelto()
            Else
                dgFormaCobro.UnSelect(Linea)
            End If

            modificarFormaCobro = False
            modificarCheque = False
            modificarTarjeta = False
            modificarNotaCredito = False
            LimpiarFormaCobro()
            LimpiarCheque()
            LimpiarTarjeta()
            Opcion.Dispose()
        End If
        MostrarDataGridCaja()
        ' Accepting payments stays possible only while the sale has detail rows.
        If detVentasPunto.Rows.Count <> 0 Then
            cmdAceptaFormaCobro.Enabled = True
        Else
            cmdAceptaFormaCobro.Enabled = False
        End If

        TextBox23.Focus()
        cmdEliminaFormaCobro.Enabled = False
    End Sub

#End Region

#Region "RecorrerCheque"
    ''' <summary>
    ''' Rebuilds dtCheque for the sale in TextBox1. Each record's CODFORMACOBRO becomes the Linea
    ''' that ties the cheque to its payment row.
    ''' </summary>
    Private Sub CargarCheque()
        dtCheque.Rows.Clear() 'Para que no se dupliquen los datos
        Dim dr As SqlDataReader
        dr = sentVentasPunto.DsRecorrerCheque(sentFuncion.Validar_Tabla("CODINGRESO", "CAJAFACTURASCOBRADAS", "CODVENTA = " & Val(TextBox1.Text) & " --", Val(TextBox1.Text), Principal.EmpCodigo))
        Try
            Do While dr.Read()
                lineaCobro = dr("CODFORMACOBRO")
                codBanco = dr("CODBANCO")
                Banco = dr("DESBANCO")
                Cheque = dr("NUMCHEQUE")
                codEstado = dr("CODESTADO")
                Librador = dr("LIBRADOR")
                Fecha = dr("VENCIMIENTO")
                Call MakeDatasetCheque()
            Loop
            dgCheque.CaptionText = "Cheques Recibidos"

        Catch f As Exception
            MsgBox(f.ToString)
        Finally
            dr.Close()
            MakeStyleCheque()
            ' The grids are also refreshed here, so callers see the cheque tab up to date even
            ' after a read error.
            Call MostrarDataGridCaja()

        End Try
    End Sub

    Private Sub MakeTableCheque()
        dtCheque = ChequesVentaPunto()
    End Sub

    ''' <summary>
    ''' In modify mode this looks up the Linea of the payment row at index lineaCobro and updates
    ''' the first cheque row with that Linea. If nothing matches, nothing changes. Otherwise it
    ''' appends a new row.
    ''' </summary>
    Private Sub MakeDatasetCheque()
        If modificarCheque Then
            Dim filas As Integer
            For filas = 0 To dtCheque.Rows.Count - 1
                If dtFormaCobro.Rows(lineaCobro)("Linea") = dtCheque.Rows(filas)("Linea") Then
                    dtCheque.Rows(filas)("CodBanco") = codBanco
                    dtCheque.Rows(filas)("Banco") = Banco
                    dtCheque.Rows(filas)("Numero") = Cheque
                    dtCheque.Rows(filas)("CodEstado") = codEstado
                    dtCheque.Rows(filas)("Librador") = Librador
                    dtCheque.Rows(filas)("Vencimiento") = Fecha
                    Exit For
                End If
            Next
        Else
            Dim ctd As Integer = dtCheque.Rows.Count + 1
            Dim drO As DataRow
            drO = dtCheque.NewRow()
            drO("Linea") = lineaCobro
            dtCheque.Rows.Add(drO)
            dtCheque.Rows(ctd - 1)("Linea") = lineaCobro
            dtCheque.Rows(ctd - 1)("CodBanco") = codBanco
            dtCheque.Rows(ctd - 1)("Banco") = Banco
            dtCheque.Rows(ctd - 1)("Numero") = Cheque
            dtCheque.Rows(ctd - 1)("CodEstado") = codEstado
            dtCheque.Rows(ctd - 1)("Librador") = Librador
            dtCheque.Rows(ctd - 1)("Vencimiento") = Fecha
        End If

    End Sub

    Private Sub MakeStyleCheque()
        Dim TS As New DataGridTableStyle
        ' The name has to match dtCheque's TableName for the widths and headers to apply.
        TS.MappingName = "dtCheque"
        TS.AlternatingBackColor = Color.LightGray

        Dim TCLinea As New DataGridTextBoxColumn
        TCLinea.MappingName = "Linea"
        TCLinea.HeaderText = "Linea"
        TCLinea.Width = 0
        TS.GridColumnStyles.Add(TCLinea)

        Dim TCBanco As New DataGridTextBoxColumn
        TCBanco.MappingName = "Banco"
        TCBanco.HeaderText = "Banco"
        TCBanco.Width = 100
        TS.GridColumnStyles.Add(TCBanco)

        Dim TCNumero As New DataGridTextBoxColumn
        TCNumero.MappingName = "Numero"
        TCNumero.HeaderText = "Numero"
        TCNumero.Width = 110
        TS.GridColumnStyles.Add(TCNumero)

        Dim TCVencimiento As New DataGridTextBoxColumn
        TCVencimiento.MappingName = "Vencimiento"
        TCVencimiento.HeaderText = "Vcto"
        TCVencimiento.Width = 95
        TS.GridColumnStyles.Add(TCVencimiento)

        TS.SelectionBackColor = Color.PaleGreen

        dgCheque.ReadOnly = True
        dgCheque.TableStyles.Clear()
        dgCheque.TableStyles.Add(TS)

    End Sub

    ''' <summary>
    ''' Any missing field switches to the cheque tab, clears aceptar and returns, so
    ''' AgregarFormaCobro adds nothing.
    ''' </summary>
    Private Sub AgregarCheque()
        Dim i As Integer
        If TextBox30.Text.Trim = "" Then
            TabControl1.SelectedTab = TabPage3
            Mensaje("Ingrese un Banco")
            aceptar = False
            TextBox30.Focus()
            Exit Sub
        End If
        If TextBox27.Text.Trim = "" Then
            TabControl1.SelectedTab = TabPage3
            Mensaje("Ingrese un Numero")
            aceptar = False
            TextBox27.Focus()
            Exit Sub
        End If
        If TextBox29.Text.Trim = "" Then
            TabControl1.SelectedTab = TabPage3
            Mensaje("Ingrese un Estado")
            aceptar = False
            TextBox29.Focus()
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

        ' The bank code comes from the textbox's Tag and the bank name from the label next to it.
        codBanco = TextBox30.Tag
        Banco = Label55.Text.Trim
        Cheque = TextBox27.Text.Trim

        ' A cheque counts as a duplicate when both bank code and number match. When editing, the
        ' row linked to the line being edited is skipped, so saving it again unchanged still
        ' passes.
        For i = 0 To dtCheque.Rows.Count - 1
            If modificarCheque Then
                If dtFormaCobro.Rows(lineaCobro)("Linea") <> dtCheque.Rows(i)("Linea") Then
                    If codBanco = dtCheque.Rows(i)("CodBanco") Then
                        If Cheque = dtCheque.Rows(i)("Numero") Then
                            TabControl1.SelectedTab = TabPage3
                            Mensaje("Ya ha ingresado este Cheque")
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
                        Mensaje("Ya ha ingresado este Cheque")
                        aceptar = False
                        TextBox27.Focus()
                        Exit Sub
                    End If
                End If
            End If
        Next
        codEstado = TextBox29.Tag
        Librador = TextBox26.Text.Trim
        Fecha = TextBox28.Text.Trim
        ' The values are already held in fields, so clearing the inputs does not change the row
        ' written next.
        Call LimpiarCheque()
        ' modificarCheque is not reset here. MakeDatasetFormaCobro resets it when
        ' AgregarFormaCobro writes the payment row afterwards.
        Call MakeDatasetCheque()
        Call MakeStyleCheque()
        Call MostrarDataGridCaja()

    End Sub

    ''' <summary>
    ''' Removes the first cheque row whose Linea equals that of the payment row at index lineaCobro.
    ''' It must run while that payment row is still present.
    ''' </summary>
    Private Sub EliminaCheque()
        Dim filaCheque As Integer
        Dim lineaCheque As Integer
        lineaCheque = dtFormaCobro.Rows(lineaCobro)("Linea")
        For filaCheque = 0 To dtCheque.Rows.Count - 1
            If dtCheque.Rows(filaCheque)("Linea") = lineaCheque Then
                dtCheque.Rows(filaCheque).Delete()
                Exit For
            End If
        Next
        modificarCheque = False
    End Sub
#End Region

End Class
End Namespace

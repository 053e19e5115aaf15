' Handles the payment entry of the point-of-sale form. Payment lines for a sale live in
' dtFormaCobro and cheque details in dtCheque, shown in grids on a four-tab control, while
' importeIngresado keeps a running received total from which change and the remaining balance are
' derived. Rows are built from form-level fields (lineaCobro, codForCobro, Moneda, cotizacion1,
' importeFormaCobro and others) that the loaders and AgregarFormaCobro fill before calling the
' MakeDataset routines, so those fields must be set first. The payment codes CHE, TAR and
' NC-prefixed codes are routed to the cheque, card and credit-note routines both when a line is
' added and when it is deleted. The modificar flags choose between editing an existing row and
' appending a new one, and they are cleared together after an edit or a delete.
Imports System.Data.SqlClient


Namespace stock
Partial Public Class VentasPuntoCambio
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Both branches end by putting focus in TextBox33, so a click on the credit-note grid hands
    ''' focus back to the credit-note entry box.
    ''' </summary>
    Private Sub dgNotaCredito_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles dgNotaCredito.MouseUp
        If cmdGrabar.Enabled Then
            Try

            Catch ex As Exception

            Finally
                TextBox33.Focus()
            End Try

        Else
            TextBox33.Focus()
        End If
    End Sub

    ''' <summary>
    ''' Empties the general payment entry boxes and their two labels; AgregarFormaCobro calls it
    ''' only after copying the entered values into cotizacion1, cotizacion2 and importeFormaCobro.
    ''' </summary>
    Public Sub LimpiarFormaCobro()
        TextBox23.Text = ""
        TextBox24.Text = ""
        TxtMoneda30.Text = ""
        TxtMoneda29.Text = ""
        TxtMoneda28.Text = ""
        Label48.Text = ""
        Label45.Text = ""

    End Sub
    Public Sub LimpiarCheque()
        TextBox30.Text = ""
        TextBox27.Text = ""
        TextBox29.Text = ""
        TextBox26.Text = ""
        TextBox28.Text = ""
        Label55.Text = ""
        Label51.Text = ""
    End Sub
    ''' <summary>
    ''' Resets the card entry panel, with NumericUpDown2 going back to 1 rather than 0.
    ''' </summary>
    Public Sub LimpiarTarjeta()
        TextBox32.Text = ""
        TextBox31.Text = ""
        TextBox20.Text = ""
        NumericUpDown2.Value = 1
        Label56.Text = ""
    End Sub

    Public Sub LimpiarNotaCredito()
        TextBox33.Text = ""
    End Sub

    ''' <summary>
    ''' Rebinds the grid for the newly selected tab first, then focuses that tab's first entry box;
    ''' tab indices 0 to 3 match the cases in MostrarDataGridCaja (payment, cheque, card, credit
    ''' note).
    ''' </summary>
    Private Sub TabControl1_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TabControl1.SelectedIndexChanged
        MostrarDataGridCaja()
        Select Case TabControl1.SelectedIndex
            Case 0
                TextBox23.Focus()
            Case 1
                TextBox30.Focus()
            Case 2
                TextBox32.Focus()
            Case 3
                TextBox33.Focus()
        End Select

    End Sub
    ''' <summary>
    ''' Sets the decimals the amount boxes use for the currency held in the Moneda field, so Moneda
    ''' must be set before the call. A currency whose DECIMALES value is 0 gets whole amounts, and
    ''' any other value uses Principal.CANDECIMALESIMPORTE rather than the currency's own figure.
    ''' </summary>
    Private Sub DecimalMonedaCobro()
        'Añadido 09/03/2016
        decimales = sentFuncion.Descripcion_Tabla("DECIMALES", "MONEDA", "NUMMONEDA", Moneda, Principal.EmpCodigo)
        If decimales = 0 Then
            canDecimalesFormaCobro = 0
        Else
            canDecimalesFormaCobro = Principal.CANDECIMALESIMPORTE
        End If

        importeFormaCobro.TxtMonedaDecimales = canDecimalesFormaCobro
        TxtMoneda28.TxtMonedaDecimales = canDecimalesFormaCobro
    End Sub
    ''' <summary>
    ''' Change is computed only when TextBox13 and TextBox8 both evaluate to 0 through Val;
    ''' otherwise vuelto is 0, and diferencia is total minus received in both cases. Example: a
    ''' total of 100 with 120 received gives vuelto 20 and diferencia -20, which is then clamped to
    ''' 0; a total of 100 with 80 received gives vuelto -20 and diferencia 20.
    ''' </summary>
    Private Sub CalcularVuelto()
        'Añadido 24/03/216
        'Para que calcule el vuelto como corresponda
        If Val(TextBox13.Text) = 0 And Val(TextBox8.Text) = 0 Then
            vuelto = importeIngresado - importeTotal
            diferencia = importeTotal - importeIngresado
        Else
            vuelto = 0
            diferencia = importeTotal - importeIngresado
        End If


        ' TextoSQL reformats the box text, and Label37 copies that formatted result rather than
        ' the raw number.
        TxtMoneda27.Text = vuelto
        TxtMoneda27.TextoSQL(TxtMoneda27.Text)
        Label37.Text = TxtMoneda27.Text

        'Añadido 01/04/2016
        If diferencia <= 0 Then
            ' The clamp runs after vuelto has been displayed, so an overpayment still shows as
            ' change while the pending balance stays at zero or above.
            diferencia = 0
        End If
    End Sub
    ''' <summary>
    ''' Unbinds all four grids and binds only the one on the selected tab, with the current cell on
    ''' the last row so the latest entry is selected. An empty table also has its grid styles
    ''' cleared, which is why the MakeStyle routines rebuild the style each time. Any exception
    ''' raised here is caught and ignored.
    ''' </summary>
    Private Sub MostrarDataGridCaja()
        Try
            dgFormaCobro.DataSource = Nothing
            dgCheque.DataSource = Nothing
            dgTarjeta.DataSource = Nothing
            dgNotaCredito.DataSource = Nothing

            Select Case TabControl1.SelectedIndex
                Case 0
                    If dtFormaCobro.Rows.Count <> 0 Then
                        dgFormaCobro.DataSource = dtFormaCobro
                        Dim row As Integer = dtFormaCobro.Rows.Count - 1
                        Dim cellAinicio As New DataGridCell(row, 0)
                        dgFormaCobro.CurrentCell = cellAinicio
                    Else
                        dgFormaCobro.TableStyles.Clear()
                        dgFormaCobro.DataSource = Nothing
                    End If
                    ' Only the payment tab gets focus here; the other tabs get focus from
                    ' TabControl1_SelectedIndexChanged after this returns.
                    TextBox23.Focus()
                Case 1
                    If dtCheque.Rows.Count <> 0 Then
                        dgCheque.DataSource = dtCheque
                        Dim row As Integer = dtCheque.Rows.Count - 1
                        Dim cellAinicio As New DataGridCell(row, 0)
                        dgCheque.CurrentCell = cellAinicio
                    Else
                        dgCheque.TableStyles.Clear()
                        dgCheque.DataSource = Nothing
                    End If
                Case 2
                    If dtTarjeta.Rows.Count <> 0 Then
                        dgTarjeta.DataSource = dtTarjeta
                        Dim row As Integer = dtTarjeta.Rows.Count - 1
                        Dim cellAinicio As New DataGridCell(row, 0)
                        dgTarjeta.CurrentCell = cellAinicio
                    Else
                        dgTarjeta.TableStyles.Clear()
                        dgTarjeta.DataSource = Nothing
                    End If
                Case 3
                    If dtNotaCredito.Rows.Count <> 0 Then
                        dgNotaCredito.DataSource = dtNotaCredito
                        Dim row As Integer = dtNotaCredito.Rows.Count - 1
                        Dim cellAinicio As New DataGridCell(row, 0)
                        dgNotaCredito.CurrentCell = cellAinicio
                    Else
                        dgNotaCredito.TableStyles.Clear()
                        dgNotaCredito.DataSource = Nothing
                    End If
            End Select

        Catch ex As Exception

        End Try
    End Sub
    ''' <summary>
    ''' Reloads the payment lines of the sale numbered in TextBox1 and rebuilds importeIngresado
    ''' from zero. Each record is copied into the shared fields and then passed to
    ''' MakeDatasetFormaCobro, which appends it only while modificarFormaCobro is False; when it is
    ''' True, each record overwrites the row at index Linea instead.
    ''' </summary>
    Private Sub CargarFormaCobro()

        Dim Consulta As SqlDataReader
        dtFormaCobro.Rows.Clear()
        Consulta = sentVentasPunto.DsRecorrerFormasCobro(sentFuncion.Validar_Tabla("CODINGRESO", "CAJAFACTURASCOBRADAS", "CODVENTA = " & Val(TextBox1.Text) & " --", Val(TextBox1.Text), Principal.EmpCodigo))

        Try
            'Añadido 09/03/2016
            importeIngresado = 0
            Do While Consulta.Read
                lineaCobro = Consulta("CODFORMACOBRO")
                codForCobro = Consulta("CODFORCOBRO")
                FormaCobro = Consulta("NUMFORCOBRO")
                codmoneda = Consulta("CODMONEDA")
                Moneda = Consulta("MONEDA")

                'Añadido 09/03/2016
                DecimalMonedaCobro()

                ' Decimals were set just above for this record's currency, before its amounts are
                ' formatted, because DecimalMonedaCobro reads the Moneda assigned in the same
                ' pass.
                cotizacion1.Text = Consulta("COTIZACION1")
                cotizacion1.TextoSQL(cotizacion1.Text)

                cotizacion2.Text = Consulta("COTIZACION2")
                cotizacion2.TextoSQL(cotizacion2.Text)

                importeFormaCobro.Text = Consulta("IMPORTEFORMACOBRO")
                importeFormaCobro.TextoSQL(importeFormaCobro.Text)

                ' Amounts in the currency whose name equals TextBox6.Text are added as they are;
                ' others become amount times cotizacion1 divided by the rate in TxtMoneda1, each
                ' rounded to canDecimalesRedondeo. Example: 10 units at cotizacion1 7.5 with
                ' TxtMoneda1 at 1.5 add 50.
                importeCobro = importeFormaCobro.Text

                'Añadido 09/03/2016
                If Moneda = TextBox6.Text Then
                    importeIngresado = importeIngresado + Math.Round(importeCobro, canDecimalesRedondeo)
                Else
                    aux = cotizacion1.Text
                    importeAuxiliar = importeCobro * aux
                    aux = TxtMoneda1.Text
                    importeIngresado = importeIngresado + Math.Round(importeAuxiliar / aux, canDecimalesRedondeo)

                End If
                MakeDatasetFormaCobro()
            Loop

            ' The received total is written to the box only once every record has been summed.
            TxtMoneda25.Text = importeIngresado
            TxtMoneda25.TextoSQL(TxtMoneda25.Text)
            dgFormaCobro.CaptionText = "Formas de Cobro"

        Catch ex As Exception
            MsgBox(ex.ToString)
        Finally
            ' Closing the reader and applying the style happen even after a failed record, so the
            ' grid keeps its column layout behind the error message.
            Consulta.Close()
            MakeStyleFormaCobro()
        End Try
    End Sub
    ''' <summary>
    ''' Builds a fresh dtFormaCobro whose table name matches the MappingName in MakeStyleFormaCobro.
    ''' Linea is the primary key, so adding a second row with an existing line number raises an
    ''' error. Rates and amount are stored as the text of their boxes and are converted back to
    ''' numbers wherever totals are recomputed.
    ''' </summary>
    Private Sub MakeTableFormaCobro()
        Dim Columna As DataColumn
        Dim pk(1) As DataColumn
        dtFormaCobro = New DataTable("dtFormaCobro")
        dtFormaCobro.Clear()

        Columna = New DataColumn("Linea", GetType(System.Int32))
        dtFormaCobro.Columns.Add(Columna)
        pk(0) = Columna
        dtFormaCobro.PrimaryKey = pk


        Columna = New DataColumn("CodForCobro", GetType(System.Int32))
        dtFormaCobro.Columns.Add(Columna)

        Columna = New DataColumn("FormaCobro", GetType(System.String))
        dtFormaCobro.Columns.Add(Columna)

        Columna = New DataColumn("CodMoneda", GetType(System.Int32))
        dtFormaCobro.Columns.Add(Columna)

        Columna = New DataColumn("Moneda", GetType(System.String))
        dtFormaCobro.Columns.Add(Columna)

        Columna = New DataColumn("Cotizacion1", GetType(System.String))
        dtFormaCobro.Columns.Add(Columna)

        Columna = New DataColumn("Cotizacion2", GetType(System.String))
        dtFormaCobro.Columns.Add(Columna)

        Columna = New DataColumn("ImporteFormaCobro", GetType(System.String))
        dtFormaCobro.Columns.Add(Columna)

    End Sub
    ''' <summary>
    ''' Writes the shared fields and the texts of cotizacion1, cotizacion2 and importeFormaCobro
    ''' into a row, so callers fill all of them first. In edit mode the field Linea is a row index,
    ''' not the key value, and all four modificar flags are cleared so the next entry starts as a
    ''' new one.
    ''' </summary>
    Private Sub MakeDatasetFormaCobro()
        If modificarFormaCobro Then
            dtFormaCobro.Rows(Linea).Item("CodForCobro") = codForCobro
            dtFormaCobro.Rows(Linea).Item("FormaCobro") = FormaCobro
            dtFormaCobro.Rows(Linea).Item("CodMoneda") = codmoneda
            dtFormaCobro.Rows(Linea).Item("Moneda") = Moneda
            dtFormaCobro.Rows(Linea).Item("Cotizacion1") = cotizacion1.Text
            dtFormaCobro.Rows(Linea).Item("Cotizacion2") = cotizacion2.Text
            dtFormaCobro.Rows(Linea).Item("ImporteFormaCobro") = importeFormaCobro.Text
            modificarFormaCobro = False
            modificarCheque = False
            modificarTarjeta = False
            modificarNotaCredito = False
        Else
            Dim lineaActual As Integer
            Dim nuevaLinea As DataRow
            ' lineaActual - 1 is the index the new row takes: with 2 existing rows, lineaActual is
            ' 3 and the row lands at index 2. The key itself comes from lineaCobro, not from this
            ' position.
            lineaActual = dtFormaCobro.Rows.Count + 1
            nuevaLinea = dtFormaCobro.NewRow
            nuevaLinea.Item("Linea") = lineaCobro
            dtFormaCobro.Rows.Add(nuevaLinea)
            dtFormaCobro.Rows(lineaActual - 1).Item("CodForCobro") = codForCobro
            dtFormaCobro.Rows(lineaActual - 1).Item("FormaCobro") = FormaCobro
            dtFormaCobro.Rows(lineaActual - 1).Item("CodMoneda") = codmoneda
            dtFormaCobro.Rows(lineaActual - 1).Item("Moneda") = Moneda
            dtFormaCobro.Rows(lineaActual - 1).Item("Cotizacion1") = cotizacion1.Text
            dtFormaCobro.Rows(lineaActual - 1).Item("Cotizacion2") = cotizacion2.Text
            dtFormaCobro.Rows(lineaActual - 1).Item("ImporteFormaCobro") = importeFormaCobro.Text
        End If
    End Sub
    ''' <summary>
    ''' Only Linea (width 0, so hidden), Tipo, Moneda and Importe are mapped; the code,
    ''' currency-code and rate columns stay in the table without being displayed. Existing styles
    ''' are cleared before adding, so repeated calls leave a single style for dtFormaCobro.
    ''' </summary>
    Private Sub MakeStyleFormaCobro()
        Dim ts1 As New DataGridTableStyle
        ts1.MappingName = "dtFormaCobro"
        ts1.AlternatingBackColor = Color.LightGray

        Dim cs As New DataGridTextBoxColumn
        cs.MappingName = "Linea"
        cs.HeaderText = "Linea"
        cs.Width = 0
        ts1.GridColumnStyles.Add(cs)

        cs = New DataGridTextBoxColumn
        cs.MappingName = "FormaCobro"
        cs.HeaderText = "Tipo"
        cs.Width = 60
        ts1.GridColumnStyles.Add(cs)

        cs = New DataGridTextBoxColumn
        cs.MappingName = "Moneda"
        cs.HeaderText = "Moneda"
        cs.Width = 80
        ts1.GridColumnStyles.Add(cs)

        cs = New DataGridTextBoxColumn
        cs.MappingName = "ImporteFormaCobro"
        cs.HeaderText = "Importe"
        cs.Width = 125
        ts1.GridColumnStyles.Add(cs)

        ts1.SelectionBackColor = Color.PaleGreen
        dgFormaCobro.ReadOnly = True
        dgFormaCobro.TableStyles.Clear()
        dgFormaCobro.TableStyles.Add(ts1)
    End Sub

    ''' <summary>
    ''' Checks the entry boxes in order and stops at the first empty or zero field, focusing it. A
    ''' valid entry is routed by its code to the cheque, card or credit-note routine, then added to
    ''' the running total and written to dtFormaCobro.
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

        If TxtMoneda30.Text.Trim = "" OrElse CDec(TxtMoneda30.Text.Trim) = 0 Then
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

        If modificarFormaCobro = False Then 'si es un ingreso nuevo
            ' A new line is numbered one past the highest existing number. An edit keeps its
            ' existing number.
            lineaCobro = 1
            For Each filaCobro As DataRow In dtFormaCobro.Rows
                If filaCobro.RowState <> DataRowState.Deleted AndAlso CInt(filaCobro.Item("Linea")) >= lineaCobro Then lineaCobro = CInt(filaCobro.Item("Linea")) + 1
            Next
        End If

        ' MakeDatasetFormaCobro reads these copies, which is what lets LimpiarFormaCobro clear the
        ' entry boxes before the row is written.
        cotizacion1.Text = TxtMoneda30.Text
        cotizacion2.Text = TxtMoneda29.Text
        importeFormaCobro.Text = TxtMoneda28.Text

        ' aceptar is set before the dispatch and tested after it, so the total and the row are
        ' touched only if it is still True once the cheque, card or credit-note routine has run.
        aceptar = True

        '*******************************************************
        'CUANDO LA FORMA DE COBRO ES CHEQUE, TARJETA o Notas de Credito
        'LAS DIRIGE A LOS ALMACENAMIENTOS PROVISORIOS
        '*******************************************************
        Select Case TextBox23.Text
            Case "CHE"
                AgregarCheque()
            Case "TAR"
                AgregarTarjeta()
            Case "NC"
                AgregarNotaCredito()
            Case "NC2"
                AgregarNotaCredito()
            Case Else
                ' Any other code starting with NC is treated as a credit note too, including codes
                ' padded with spaces, since the trim applies only to this test and not to the
                ' cases above.
                If TextBox23.Text.Trim.StartsWith("NC") Then AgregarNotaCredito()
        End Select
        '*******************************************************

        If aceptar = True Then
            ' Uses the same conversion as CargarFormaCobro, adding the new amount to the existing
            ' total instead of recomputing it from all rows.
            importeCobro = importeFormaCobro.Text
            If Moneda = TextBox6.Text Then
                importeIngresado = importeIngresado + Math.Round(importeCobro, canDecimalesRedondeo)
            Else
                aux = cotizacion1.Text
                importeAuxiliar = importeCobro * aux
                aux = TxtMoneda1.Text
                importeIngresado = importeIngresado + Math.Round(importeAuxiliar / aux, canDecimalesRedondeo)
            End If

            TxtMoneda25.Text = importeIngresado
            TxtMoneda25.TextoSQL(TxtMoneda25.Text)
            cmdEliminaFormaCobro.Enabled = False
            LimpiarFormaCobro()

            ' The style is built before MostrarDataGridCaja binds the grid, and CalcularVuelto
            ' runs last so it sees the updated importeIngresado.
            MakeDatasetFormaCobro()
            MakeStyleFormaCobro()

            MostrarDataGridCaja()
            CalcularVuelto()

            TextBox23.Focus()
        End If


    End Sub
    ''' <summary>
    ''' Deletes the payment line at row index lineaCobro after a Yes/No confirmation, first removing
    ''' its cheque, card or credit-note details by the same codes used when adding. Whatever the
    ''' answer, the edit flags are cleared and the entry panels reset; afterwards the accept button
    ''' is enabled only while detVentasPunto has rows.
    ''' </summary>
    Private Sub EliminarFormaCobro()
        Dim i As Integer
        Dim frmMensaje As frmMensaje

        If lineaCobro >= 0 Then
            frmMensaje = New frmMensaje
            frmMensaje.Text = "Eliminar Factura ingresada"
            frmMensaje.lblMensaje.Text = "Esta seguro de eliminar" & vbCrLf & "esta Forma de Cobro?"
            frmMensaje.ShowDialog()

            If frmMensaje.DialogResult = Windows.Forms.DialogResult.Yes Then
                Dim nameFormaCobro As String = dtFormaCobro.Rows(lineaCobro).Item("FormaCobro")
                Select Case dtFormaCobro.Rows(lineaCobro).Item("FormaCobro")
                    Case "CHE"
                        EliminaCheque()
                    Case "TAR"
                        EliminaTarjeta()
                    Case "NC"
                        EliminaNotaCredito()
                    Case "NC2"
                        EliminaNotaCredito()
                    Case Else
                        If nameFormaCobro.StartsWith("NC") Then EliminaNotaCredito()
                End Select

                ' After the delete, importeIngresado is rebuilt from the rows in the table,
                ' applying amount times cotizacion1 divided by TxtMoneda1 to each row, with no
                ' same-currency branch like the one used when loading and adding. Example: a row
                ' of 200 at cotizacion1 1 with TxtMoneda1 at 1 adds 200.
                dtFormaCobro.Rows(lineaCobro).Delete()
                importeIngresado = 0
                For i = 0 To dtFormaCobro.Rows.Count - 1
                    cotizacion1.Text = dtFormaCobro.Rows(i).Item("Cotizacion1")
                    importeFormaCobro.Text = dtFormaCobro.Rows(i).Item("ImporteFormaCobro")

                    importeIngresado += Math.Round(importeFormaCobro.Text * cotizacion1.Text / TxtMoneda1.Text, canDecimalesRedondeo)
                Next i
                TxtMoneda25.Text = importeIngresado
                TxtMoneda25.TextoSQL(TxtMoneda25.Text)
                CalcularVuelto()
            Else
                ' On No, the grid row whose index is in Linea is unselected and the table is left
                ' unchanged.
                dgFormaCobro.UnSelect(Linea)
            End If
            modificarFormaCobro = False
            modificarCheque = False
            modificarTarjeta = False
            modificarNotaCredito = False


            LimpiarFormaCobro()
            LimpiarCheque()
            LimpiarTarjeta()

            frmMensaje.Dispose()

        End If

        MostrarDataGridCaja()
        If detVentasPunto.Rows.Count() <> 0 Then
            cmdAceptaFormaCobro.Enabled = True
        Else
            cmdAceptaFormaCobro.Enabled = False
        End If
        TextBox23.Focus()
        cmdEliminaFormaCobro.Enabled = False
    End Sub

    'Llenar el DATAGRID con los cheques 
    Private Sub CargarCheque()
        ' Reloads the cheques of the sale in TextBox1. Each record's CODFORMACOBRO becomes
        ' lineaCobro and then its Linea, tying the cheque to the payment line with the same
        ' number; rows are appended only while modificarCheque is False.
        Dim Consulta As SqlDataReader
        dtCheque.Rows.Clear()
        Consulta = sentVentasPunto.DsRecorrerCheque(sentFuncion.Validar_Tabla("CODINGRESO", "CAJAFACTURASCOBRADAS", "CODVENTA = " & Val(TextBox1.Text) & " --", Val(TextBox1.Text), Principal.EmpCodigo))
        Try

            Do While Consulta.Read
                lineaCobro = Consulta("CODFORMACOBRO")
                codBanco = Consulta("CODBANCO")
                Banco = Consulta("DESBANCO")
                Cheque = Consulta("NUMCHEQUE")
                codEstado = Consulta("CODESTADO")
                Librador = Consulta("LIBRADOR") 'Añadido 05/04/2016
                Fecha = Consulta("VENCIMIENTO")
                MakeDatasetCheque()
            Loop
            dgCheque.CaptionText = "Cheques Recibidos"
        Catch ex As Exception
            MsgBox(ex.ToString)
        Finally
            ' As with payment lines, closing, styling and rebinding happen even after an error.
            Consulta.Close()
            MakeStyleCheque()
            MostrarDataGridCaja()
        End Try
    End Sub

    'Crear DATATABLE de CHEQUES
    Private Sub MakeTableCheque()
        ' Linea is the key and carries the number of the payment line the cheque belongs to, so
        ' each payment line can have at most one cheque. The table name matches the MappingName in
        ' MakeStyleCheque.
        Dim Columna As DataColumn
        Dim pk(1) As DataColumn
        dtCheque = New DataTable("dtCheque")
        dtCheque.Clear()

        Columna = New DataColumn("Linea", GetType(System.Int32))
        dtCheque.Columns.Add(Columna)
        pk(0) = Columna
        dtCheque.PrimaryKey = pk


        Columna = New DataColumn("CodBanco", GetType(System.Int32))
        dtCheque.Columns.Add(Columna)

        Columna = New DataColumn("Banco", GetType(System.String))
        dtCheque.Columns.Add(Columna)

        Columna = New DataColumn("Numero", GetType(System.String))
        dtCheque.Columns.Add(Columna)

        Columna = New DataColumn("CodEstado", GetType(System.Int32))
        dtCheque.Columns.Add(Columna)

        Columna = New DataColumn("Librador", GetType(System.String))
        dtCheque.Columns.Add(Columna)

        Columna = New DataColumn("Vencimiento", GetType(System.String))
        dtCheque.Columns.Add(Columna)

    End Sub

    'Insertar/Modificar CHEQUES en DATATABLE
    ''''''''''' MODIFICADO 24/02/2016 '''''''''''''''''''
    Private Sub MakeDatasetCheque()
        ' In edit mode lineaCobro is a row index into dtFormaCobro, and the first cheque whose
        ' Linea equals that row's Linea is updated; if none matches, nothing changes. In add mode
        ' lineaCobro is the new row's Linea itself, so callers must hold a line number there, not
        ' a row index.
        Dim i As Integer
        Dim nuevaLinea As DataRow
        Dim Lineapro As Integer

        If modificarCheque Then
            For i = 0 To dtCheque.Rows.Count - 1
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

            ' Lineapro - 1 is the index of the row just added; with 3 existing cheques it is index
            ' 3.
            Lineapro = dtCheque.Rows.Count + 1
            nuevaLinea = dtCheque.NewRow
            nuevaLinea.Item("Linea") = lineaCobro
            dtCheque.Rows.Add(nuevaLinea)

            dtCheque.Rows(Lineapro - 1).Item("Linea") = lineaCobro
            dtCheque.Rows(Lineapro - 1).Item("CodBanco") = codBanco
            dtCheque.Rows(Lineapro - 1).Item("Banco") = Banco
            dtCheque.Rows(Lineapro - 1).Item("Numero") = Cheque
            dtCheque.Rows(Lineapro - 1).Item("CodEstado") = codEstado
            dtCheque.Rows(Lineapro - 1).Item("Librador") = Librador  'Añadido 05/04/2016
            dtCheque.Rows(Lineapro - 1).Item("Vencimiento") = Fecha
        End If
    End Sub

    ''' <summary>
    ''' Shows Banco, Numero and Vcto; Linea is hidden at width 0, and CodBanco, CodEstado and
    ''' Librador are not mapped, so they stay in the table without being displayed.
    ''' </summary>
    Private Sub MakeStyleCheque()
        Dim ts1 As New DataGridTableStyle
        ts1.MappingName = "dtCheque"
        ts1.AlternatingBackColor = Color.LightGray

        Dim cs As New DataGridTextBoxColumn
        cs.MappingName = "Linea"
        cs.HeaderText = "Linea"
        cs.Width = 0
        ts1.GridColumnStyles.Add(cs)

        cs = New DataGridTextBoxColumn
        cs.MappingName = "Banco"
        cs.HeaderText = "Banco"
        cs.Width = 100
        ts1.GridColumnStyles.Add(cs)

        cs = New DataGridTextBoxColumn
        cs.MappingName = "Numero"
        cs.HeaderText = "Numero"
        cs.Width = 110
        ts1.GridColumnStyles.Add(cs)

        cs = New DataGridTextBoxColumn
        cs.MappingName = "Vencimiento"
        cs.HeaderText = "Vcto"
        cs.Width = 95
        ts1.GridColumnStyles.Add(cs)

        ts1.SelectionBackColor = Color.PaleGreen
        dgCheque.ReadOnly = True
        dgCheque.TableStyles.Clear()
        dgCheque.TableStyles.Add(ts1)

    End Sub

End Class
End Namespace

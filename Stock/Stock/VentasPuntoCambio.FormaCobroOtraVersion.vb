' Manages the payment lines of a sale in the form, kept in the in-memory table dtFormaCobro. Each
' line holds a type code, a currency, two exchange rates and an amount. CargarFormaCobro loads the
' lines of the sale in TextBox1 from the database. AgregarFormaCobro adds a line or finishes an
' edit begun by clicking a grid row, and EliminarFormaCobro deletes one. Each path keeps
' importeIngresado, the running total received in the base currency, and then calls CalcularVuelto
' to derive change and balance. The flags modificarFormaCobro, modificarCheque, modificarTarjeta
' and modificarNotaCredito, along with lineaCobro and the copied fields, are shared form state
' that ties the click, add and delete steps together.
Imports Funcion
Imports BD ''' libreria de acceso a base de datos general
Imports System.Data.SqlClient
Imports WinPopup.clsNotify ''' notificaciones en la barra de tareas
Imports System.Configuration.ConfigurationSettings

Namespace Stock
Partial Public Class VentasPuntoCambio
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Starts an edit of the clicked payment line. It loads that row into the entry controls and
    ''' the shared fields and takes the row's amount out of the running total. It then hands off to
    ''' the cheque, card or credit-note selection for those type codes.
    ''' </summary>
    Private Sub dgFormaCobro_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles dgFormaCobro.MouseUp
        Dim LineaAnterior As Integer
        Try
            ' While an edit is open, a click only re-selects the line being edited, so just one
            ' line is edited at a time. The flag is cleared again in MakeDatasetFormaCobro and
            ' EliminarFormaCobro.
            If modificarFormaCobro = True Then
                dgFormaCobro.Select(lineaCobro)
                Exit Sub
            End If
            Dim ObjGrilla As DataGrid = CType(sender, DataGrid)
            Dim HitInfo As DataGrid.HitTestInfo = ObjGrilla.HitTest(e.X, e.Y)
            LineaAnterior = lineaCobro
            ' lineaCobro is used below as a positional index into dtFormaCobro.Rows. A click
            ' outside any row gives Row -1, so the row access throws and the Catch puts back the
            ' previous line.
            lineaCobro = HitInfo.Row
            dgFormaCobro.Select(HitInfo.Row)
            modificarFormaCobro = True

            TextBox23.Tag = dtFormaCobro.Rows(lineaCobro).Item("CodForCobro")
            TextBox23.Text = CStr(dtFormaCobro.Rows(lineaCobro).Item("FormaCobro"))

            Label48.Text = sentFuncion.Descripcion_Tabla("DESFORCOBRO", "TIPOFORMACOBRO", "CODFORCOBRO", CStr(TextBox23.Tag), Principal.EmpCodigo)

            TextBox24.Tag = dtFormaCobro.Rows(lineaCobro).Item("CodMoneda")
            TextBox24.Text = CStr(dtFormaCobro.Rows(lineaCobro).Item("Moneda"))

            Label45.Text = sentFuncion.Descripcion_Tabla("DESMONEDA", "MONEDA", "CODMONEDA", CStr(TextBox24.Tag), Principal.EmpCodigo)

            TxtMoneda30.Text = dtFormaCobro.Rows(lineaCobro).Item("Cotizacion1")
            TxtMoneda29.Text = dtFormaCobro.Rows(lineaCobro).Item("Cotizacion2")
            TxtMoneda28.Text = dtFormaCobro.Rows(lineaCobro).Item("ImporteFormaCobro")

            ' These fields and the hidden cotizacion and importe controls are what
            ' AgregarFormaCobro and MakeDatasetFormaCobro read, not the visible entry boxes.
            codForCobro = CLng(TextBox23.Tag)
            FormaCobro = CStr(TextBox23.Text.Trim)
            codmoneda = CLng(TextBox24.Tag)
            Moneda = CStr(TextBox24.Text.Trim)
            cotizacion1.Text = TxtMoneda30.Text
            cotizacion2.Text = TxtMoneda29.Text

            ' Must run after Moneda is set, because the decimals lookup is keyed on Moneda.
            DecimalMonedaCobro()

            importeFormaCobro.Text = TxtMoneda28.Text
            ' Removes this line's converted amount so that re-adding it through AgregarFormaCobro
            ' counts the edited amount once. Example: amount 100, cotizacion1 40 and TxtMoneda1 1
            ' take 4000 off importeIngresado.
            importeIngresado = importeIngresado - System.Math.Round(CDbl(importeFormaCobro.Text) * CDbl(cotizacion1.Text) / CDbl(TxtMoneda1.Text), canDecimalesRedondeo)
            CalcularVuelto()

            TxtMoneda25.Text = CStr(importeIngresado)
            TxtMoneda25.TextoSQL(TxtMoneda25.Text)
            Label37.Text = TxtMoneda27.Text

            ' Type codes CHE, TAR, NC, NC2 and any other code starting with NC open the matching
            ' detail selection and mark that detail as being edited.
            Select Case TextBox23.Text
                Case "CHE"
                    SeleccionaCheque()
                    modificarCheque = True
                Case "TAR"
                    SeleccionaTarjeta()
                    modificarTarjeta = True
                Case "NC"
                    SeleccionaNotaCredito()
                    modificarNotaCredito = True
                Case "NC2"
                    SeleccionaNotaCredito()
                    modificarNotaCredito = True
                Case Else
                    If TextBox23.Text.Trim.StartsWith("NC") Then
                        SeleccionaNotaCredito()
                        modificarNotaCredito = True
                    End If
            End Select
            cmdEliminaFormaCobro.Enabled = True
        Catch ex As Exception
            ' Restores the line that was current before the failed click.
            lineaCobro = LineaAnterior
            MsgBox(ex.ToString, MsgBoxStyle.OkOnly)
        Finally
            TextBox23.Focus()
        End Try
    End Sub
    ''' <summary>
    ''' Both branches only move focus to the entry box for this tab.
    ''' </summary>
    Private Sub dgCheque_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles dgCheque.MouseUp
        If cmdGrabar.Enabled = True Then
            Try
            Catch ex As Exception

            Finally
                TextBox30.Focus()

            End Try
        Else
            TextBox30.Focus()
        End If
    End Sub
    Private Sub dgTarjeta_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles dgTarjeta.MouseUp
        If cmdGrabar.Enabled = True Then
            Try
            Catch ex As Exception

            Finally
                TextBox32.Focus()

            End Try
        Else
            TextBox32.Focus()
        End If
    End Sub
    Private Sub dgNotaCredito_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles dgNotaCredito.MouseUp
        If cmdGrabar.Enabled = True Then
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
    ''' Clears only the visible entry controls. The shared fields and the hidden cotizacion and
    ''' importe controls keep their values.
    ''' </summary>
    Sub LimpiarFormaCobro()
        TextBox23.Text = ""
        TextBox24.Text = ""
        TxtMoneda30.Text = ""
        TxtMoneda29.Text = ""
        TxtMoneda28.Text = ""
        Label48.Text = ""
        Label45.Text = ""
    End Sub
    Sub LimpiarCheque()
        TextBox30.Text = ""
        TextBox27.Text = ""
        TextBox29.Text = ""
        TextBox26.Text = ""
        TextBox28.Text = ""
        Label55.Text = ""
        Label51.Text = ""
    End Sub
    Sub LimpiarTarjeta()
        TextBox32.Text = ""
        TextBox31.Text = ""
        TextBox20.Text = ""
        ' The counter goes back to 1, not to an empty value.
        NumericUpDown2.Value = 1
        Label56.Text = ""
    End Sub
    Sub LimpiarNotaCredito()
        TextBox33.Text = ""
    End Sub
    ''' <summary>
    ''' Rebinds the grid of the newly selected tab and focuses its first entry box. Tab indexes 0 to
    ''' 3 are payment lines, cheques, cards and credit notes.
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
    ''' Sets how many decimals the amount boxes accept for the current currency.
    ''' </summary>
    Private Sub DecimalMonedaCobro()
        ' The lookup matches the currency code in Moneda against NUMMONEDA. A result of 0 keeps 0
        ' decimals, and any other value uses the company-wide Principal.CANDECIMALESIMPORTE
        ' instead of the looked-up number.
        decimales = CInt(sentFuncion.Descripcion_Tabla("DECIMALES", "MONEDA", "NUMMONEDA", Moneda, Principal.EmpCodigo))
        If decimales = 0 Then
            canDecimalesFormaCobro = 0
        Else
            canDecimalesFormaCobro = CInt(Principal.CANDECIMALESIMPORTE)
        End If

        importeFormaCobro.TxtMonedaDecimales = CStr(canDecimalesFormaCobro)
        TxtMoneda28.TxtMonedaDecimales = CStr(canDecimalesFormaCobro)
    End Sub
    ''' <summary>
    ''' Derives the change shown in TxtMoneda27 and Label37 and the balance kept in diferencia, both
    ''' from importeIngresado and importeTotal.
    ''' </summary>
    Private Sub CalcularVuelto()
        ' Change is calculated only when both TextBox13 and TextBox8 read as zero under Val.
        ' Otherwise vuelto is forced to 0 and only diferencia follows the totals.
        If Val(TextBox13.Text) = 0 And Val(TextBox8.Text) = 0 Then
            vuelto = importeIngresado - importeTotal
            diferencia = importeTotal - importeIngresado
        Else
            vuelto = 0
            diferencia = importeTotal - importeIngresado
        End If

        TxtMoneda27.Text = CStr(vuelto)
        TxtMoneda27.TextoSQL(TxtMoneda27.Text)
        Label37.Text = TxtMoneda27.Text

        ' diferencia keeps the amount still owed while it is positive. Example: total
        ' 1000 and received 800 give vuelto -200 and diferencia 200. Received 1200 gives vuelto
        ' 200 and diferencia 0.
        If diferencia <= 0 Then
            diferencia = 0
        End If
    End Sub
    ''' <summary>
    ''' Every grid is unbound first, then only the grid of the current tab is bound. Any exception
    ''' in this step is silently ignored.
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
                        ' Moves the current cell to the last row, so the most recently added line
                        ' is in view.
                        Dim indice As Integer = dtFormaCobro.Rows.Count - 1
                        Dim Cell As DataGridCell = New DataGridCell(indice, 0)
                        dgFormaCobro.CurrentCell = Cell
                    Else
                        ' An empty table leaves its grid unbound and without styles. For the
                        ' payment grid, AgregarFormaCobro and CargarFormaCobro rebuild the style
                        ' through MakeStyleFormaCobro.
                        dgFormaCobro.TableStyles.Clear()
                        dgFormaCobro.DataSource = Nothing
                    End If
                    TextBox23.Focus()
                Case 1
                    If dtCheque.Rows.Count <> 0 Then
                        dgCheque.DataSource = dtCheque
                        Dim indice As Integer = dtCheque.Rows.Count - 1
                        Dim Cell As DataGridCell = New DataGridCell(indice, 0)
                        dgCheque.CurrentCell = Cell
                    Else
                        dgCheque.TableStyles.Clear()
                        dgCheque.DataSource = Nothing
                    End If
                Case 2
                    If dtTarjeta.Rows.Count <> 0 Then
                        dgTarjeta.DataSource = dtTarjeta
                        Dim indice As Integer = dtTarjeta.Rows.Count - 1
                        Dim Cell As DataGridCell = New DataGridCell(indice, 0)
                        dgTarjeta.CurrentCell = Cell
                    Else
                        dgTarjeta.TableStyles.Clear()
                        dgTarjeta.DataSource = Nothing
                    End If
                Case 3
                    If dtNotaCredito.Rows.Count <> 0 Then
                        dgNotaCredito.DataSource = dtNotaCredito
                        Dim indice As Integer = dtNotaCredito.Rows.Count - 1
                        Dim Cell As DataGridCell = New DataGridCell(indice, 0)
                        dgNotaCredito.CurrentCell = Cell
                    Else
                        dgNotaCredito.TableStyles.Clear()
                        dgNotaCredito.DataSource = Nothing
                    End If
            End Select

        Catch ex As Exception

        End Try
    End Sub

    'Carga Lineas de forma de Cobro de una venta
    Private Sub CargarFormaCobro()

        ' Needs dtFormaCobro already created by MakeTableFormaCobro, since Rows.Clear is called on
        ' it directly.
        dtFormaCobro.Rows.Clear()
        Dim strWhere As String = "CODVENTA = " & CStr(Val(TextBox1.Text)) & " --"
        ' The sale code is first checked through Validar_Tabla against CAJAFACTURASCOBRADAS. Its
        ' result goes to DsRecorrerFormasCobro, which supplies the reader. An exception here
        ' happens before the Try and reaches the caller.
        Dim dr As SqlDataReader = sentVentasPunto.DsRecorrerFormasCobro(sentFuncion.Validar_Tabla("CODINGRESO", "CAJAFACTURASCOBRADAS", strWhere, CStr(Val(TextBox1.Text)), CStr(Principal.EmpCodigo)))
        Try
            importeIngresado = 0
            Do While dr.Read
                ' The stored line code becomes the Linea key of the row that MakeDatasetFormaCobro
                ' appends.
                lineaCobro = CInt(dr("CODFORMACOBRO"))
                codForCobro = CLng(dr("CODFORCOBRO"))
                FormaCobro = CStr(dr("NUMFORCOBRO"))
                codmoneda = CLng(dr("CODMONEDA"))
                Moneda = CStr(dr("MONEDA"))

                DecimalMonedaCobro()

                cotizacion1.Text = CStr(dr("COTIZACION1"))
                cotizacion1.TextoSQL(cotizacion1.Text)
                cotizacion2.Text = CStr(dr("COTIZACION2"))
                cotizacion2.TextoSQL(cotizacion2.Text)
                importeFormaCobro.Text = CStr(dr("IMPORTEFORMACOBRO"))
                importeFormaCobro.TextoSQL(importeFormaCobro.Text)

                importeCobro = CDec(importeFormaCobro.Text)


                ' Amounts in the currency named in TextBox6 are added as they are. Others are
                ' converted as amount times cotizacion1 divided by TxtMoneda1, then rounded.
                ' Example: 50 at rate 20 with TxtMoneda1 1 adds 1000.
                If Moneda = TextBox6.Text Then
                    importeIngresado = importeIngresado + System.Math.Round(importeCobro, canDecimalesRedondeo)
                Else
                    aux = CDec(cotizacion1.Text)
                    importeAuxiliar = importeCobro * aux
                    aux = CDec(TxtMoneda1.Text)
                    importeIngresado = importeIngresado + System.Math.Round(importeAuxiliar / aux, canDecimalesRedondeo)
                End If

                ' Appends a row only while modificarFormaCobro is False. If it were True, each
                ' record would overwrite the row at Me.Linea instead.
                MakeDatasetFormaCobro()

            Loop

            TxtMoneda25.Text = CStr(importeIngresado)
            TxtMoneda25.TextoSQL(TxtMoneda25.Text)

            dgFormaCobro.CaptionText = "Formas de Cobro"
        Catch ex As Exception
            MsgBox(ex.ToString, MsgBoxStyle.OkOnly)
        Finally
            ' The reader is closed and the grid style is rebuilt even when a row fails, so rows
            ' read before the error stay visible.
            dr.Close()
            MakeStyleFormaCobro()
        End Try
    End Sub
    ''' <summary>
    ''' Creates a new empty table for payment lines, replacing any previous one.
    ''' </summary>
    Private Sub MakeTableFormaCobro()

        ' The table name must equal the MappingName set in MakeStyleFormaCobro, or the DataGrid
        ' shows the table without that style.
        dtFormaCobro = New DataTable("dtFormaCobro")
        dtFormaCobro.Clear()
        Dim arrKey(1) As DataColumn
        Dim colLinea As New DataColumn("Linea", GetType(System.Int32))
        Dim colCodForCobro As New DataColumn("CodForCobro", GetType(System.Int32))
        Dim colFormaCobro As New DataColumn("FormaCobro", GetType(System.String))
        Dim colCodMoneda As New DataColumn("CodMoneda", GetType(System.Int32))
        Dim colMoneda As New DataColumn("Moneda", GetType(System.String))
        ' Rates and amount are stored as display text, so code reading them back converts with
        ' CDbl or CDec.
        Dim colCotizacion1 As New DataColumn("Cotizacion1", GetType(System.String))
        Dim colCotizacion2 As New DataColumn("Cotizacion2", GetType(System.String))
        Dim colImporteFormaCobro As New DataColumn("ImporteFormaCobro", GetType(System.String))

        dtFormaCobro.Columns.Add(colLinea)
        arrKey(0) = colLinea
        ' Linea is the primary key, so adding a row with a Linea value already present raises a
        ' constraint error.
        dtFormaCobro.PrimaryKey = arrKey
        dtFormaCobro.Columns.Add(colCodForCobro)
        dtFormaCobro.Columns.Add(colFormaCobro)
        dtFormaCobro.Columns.Add(colCodMoneda)
        dtFormaCobro.Columns.Add(colMoneda)
        dtFormaCobro.Columns.Add(colCotizacion1)
        dtFormaCobro.Columns.Add(colCotizacion2)
        dtFormaCobro.Columns.Add(colImporteFormaCobro)

    End Sub
    ''' <summary>
    ''' Writes the shared fields into dtFormaCobro. It either overwrites the line being edited or
    ''' appends a new line keyed by lineaCobro.
    ''' </summary>
    Private Sub MakeDatasetFormaCobro()
        If modificarFormaCobro = True Then
            ' In edit mode the row is addressed by position Me.Linea. After the update all four
            ' edit flags are cleared, which ends the edit.
            dtFormaCobro.Rows(Me.Linea).Item("CodForCobro") = codForCobro
            dtFormaCobro.Rows(Me.Linea).Item("FormaCobro") = FormaCobro
            dtFormaCobro.Rows(Me.Linea).Item("CodMoneda") = codmoneda
            dtFormaCobro.Rows(Me.Linea).Item("Moneda") = Moneda
            dtFormaCobro.Rows(Me.Linea).Item("Cotizacion1") = cotizacion1.Text
            dtFormaCobro.Rows(Me.Linea).Item("Cotizacion2") = cotizacion2.Text
            dtFormaCobro.Rows(Me.Linea).Item("ImporteFormaCobro") = importeFormaCobro.Text

            modificarFormaCobro = False
            modificarCheque = False
            modificarTarjeta = False
            modificarNotaCredito = False
        Else
            Dim dr As DataRow
            ' fila - 1 is the index the new row will get. Example: with 3 rows, fila is 4 and the
            ' new row sits at index 3.
            Dim fila As Integer = dtFormaCobro.Rows.Count + 1
            dr = dtFormaCobro.NewRow
            dr.Item("Linea") = lineaCobro
            dtFormaCobro.Rows.Add(dr)

            dtFormaCobro.Rows(fila - 1).Item("CodForCobro") = codForCobro
            dtFormaCobro.Rows(fila - 1).Item("FormaCobro") = FormaCobro
            dtFormaCobro.Rows(fila - 1).Item("CodMoneda") = codmoneda
            dtFormaCobro.Rows(fila - 1).Item("Moneda") = Moneda
            dtFormaCobro.Rows(fila - 1).Item("Cotizacion1") = cotizacion1.Text
            dtFormaCobro.Rows(fila - 1).Item("Cotizacion2") = cotizacion2.Text
            dtFormaCobro.Rows(fila - 1).Item("ImporteFormaCobro") = importeFormaCobro.Text

        End If
    End Sub
    ''' <summary>
    ''' Builds the grid style for dtFormaCobro and replaces any earlier style, so calling it again
    ''' does not stack styles.
    ''' </summary>
    Private Sub MakeStyleFormaCobro()

        Dim tsFormaCobro = New DataGridTableStyle()
        tsFormaCobro.MappingName = "dtFormaCobro"
        tsFormaCobro.AlternatingBackColor = Color.LightGray

        Dim csColumna As DataGridTextBoxColumn

        csColumna = New DataGridTextBoxColumn()
        csColumna.MappingName = "Linea"
        csColumna.HeaderText = "Linea"
        ' Width 0 keeps the Linea key bound but hidden.
        csColumna.Width = 0
        tsFormaCobro.GridColumnStyles.Add(csColumna)

        csColumna = New DataGridTextBoxColumn()
        csColumna.MappingName = "FormaCobro"
        csColumna.HeaderText = "Tipo"
        csColumna.Width = 60
        tsFormaCobro.GridColumnStyles.Add(csColumna)

        csColumna = New DataGridTextBoxColumn()
        csColumna.MappingName = "Moneda"
        csColumna.HeaderText = "Moneda"
        csColumna.Width = 80
        tsFormaCobro.GridColumnStyles.Add(csColumna)

        csColumna = New DataGridTextBoxColumn()
        csColumna.MappingName = "ImporteFormaCobro"
        csColumna.HeaderText = "Importe"
        csColumna.Width = 125
        tsFormaCobro.GridColumnStyles.Add(csColumna)


        tsFormaCobro.SelectionBackColor = Color.PaleGreen

        dgFormaCobro.ReadOnly = True
        dgFormaCobro.TableStyles.Clear()
        dgFormaCobro.TableStyles.Add(tsFormaCobro)
    End Sub
    Private Sub AgregarFormaCobro()

        ' Checks run in order: type, currency, both rates, then amount. The first one that fails
        ' shows a message, focuses that box and stops. A rate or amount that reads as zero counts
        ' as missing.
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

        If modificarFormaCobro = False Then
            ' A new line gets Linea one past the highest one. When editing, lineaCobro keeps
            ' the line picked in the grid.
            lineaCobro = 1
            For Each filaCobro As DataRow In dtFormaCobro.Rows
                If filaCobro.RowState <> DataRowState.Deleted AndAlso CInt(filaCobro.Item("Linea")) >= lineaCobro Then lineaCobro = CInt(filaCobro.Item("Linea")) + 1
            Next
        End If
        cotizacion1.Text = TxtMoneda30.Text
        cotizacion2.Text = TxtMoneda29.Text
        importeFormaCobro.Text = TxtMoneda28.Text

        ' Each detail routine can set aceptar to False. In that case the line is neither counted
        ' nor stored.
        aceptar = True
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
                If TextBox23.Text.Trim.StartsWith("NC") Then
                    AgregarNotaCredito()
                End If
        End Select

        If aceptar = False Then
            Exit Sub
        End If

        importeCobro = CDec(importeFormaCobro.Text)

        ' Uses the same currency rule and rounding as CargarFormaCobro, so loaded and added lines
        ' are totalled the same way. When editing, this adds back the new amount after the click
        ' removed the old one.
        If Moneda = TextBox6.Text Then
            importeIngresado = importeIngresado + System.Math.Round(importeCobro, canDecimalesRedondeo)
        Else
            aux = CDec(cotizacion1.Text)
            importeAuxiliar = importeCobro * aux
            aux = CDec(TxtMoneda1.Text)
            importeIngresado = importeIngresado + System.Math.Round(importeAuxiliar / aux, canDecimalesRedondeo)
        End If

        TxtMoneda25.Text = CStr(importeIngresado)
        TxtMoneda25.TextoSQL(TxtMoneda25.Text)

        cmdEliminaFormaCobro.Enabled = False


        ' Safe to clear before MakeDatasetFormaCobro, because that routine reads the shared fields
        ' and hidden controls, not these boxes.
        LimpiarFormaCobro()

        ' Stores the line as a new row or as an update, depending on modificarFormaCobro. Then the
        ' style, grid and change are refreshed in that order.
        MakeDatasetFormaCobro()

        MakeStyleFormaCobro()

        MostrarDataGridCaja()

        CalcularVuelto()
        TextBox23.Focus()

    End Sub
    ''' <summary>
    ''' Deletes the selected payment line after confirmation, with its cheque, card or credit-note
    ''' detail. It then recalculates the total received from the remaining rows.
    ''' </summary>
    Private Sub EliminarFormaCobro()

        ' A negative lineaCobro skips the dialog. The grid refresh and button updates below still
        ' run.
        If lineaCobro >= 0 Then

            Dim frmMsg As New frmMensaje
            frmMsg.Text = "Eliminar Factura ingresada"
            frmMsg.lblMensaje.Text = "Esta seguro de eliminar" & vbCrLf & "esta Forma de Cobro?"
            frmMsg.ShowDialog()
            If frmMsg.DialogResult = Windows.Forms.DialogResult.Yes Then

                ' This local string hides the numeric field of the same name, so the field keeps
                ' its value here.
                Dim codForCobro As String = CStr(dtFormaCobro.Rows(lineaCobro).Item("FormaCobro"))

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
                        If codForCobro.StartsWith("NC") Then
                            EliminaNotaCredito()
                        End If
                End Select

                ' lineaCobro is used as the row position, the same one set by the grid click.
                dtFormaCobro.Rows(lineaCobro).Delete()
                importeIngresado = 0

                Dim i As Integer
                ' The total is rebuilt from scratch with amount times cotizacion1 divided by
                ' TxtMoneda1 for every row, with no same-currency branch. Example: rows 100 at 40
                ' and 500 at 1, with TxtMoneda1 1, give 4500.
                For i = 0 To dtFormaCobro.Rows.Count - 1
                    cotizacion1.Text = dtFormaCobro.Rows(i).Item("Cotizacion1")
                    importeFormaCobro.Text = dtFormaCobro.Rows(i).Item("ImporteFormaCobro")

                    importeIngresado = importeIngresado + System.Math.Round(CDbl(importeFormaCobro.Text) * CDbl(cotizacion1.Text) / CDbl(TxtMoneda1.Text), canDecimalesRedondeo)
                Next
                TxtMoneda25.Text = CStr(importeIngresado)
                TxtMoneda25.TextoSQL(TxtMoneda25.Text)

                CalcularVuelto()

            Else
                ' On cancel the row at position Me.Linea is unselected.
                dgFormaCobro.UnSelect(Linea)
            End If

            ' Confirmed or not, any open edit ends and the entry boxes are cleared, so the next
            ' grid click starts a new edit.
            modificarFormaCobro = False
            modificarCheque = False
            modificarTarjeta = False
            modificarNotaCredito = False

            LimpiarFormaCobro()
            LimpiarCheque()
            LimpiarTarjeta()

            frmMsg.Dispose()
        End If

        MostrarDataGridCaja()

        ' Accepting payments is possible only while detVentasPunto has rows. The delete button
        ' stays off until another line is clicked.
        If detVentasPunto.Rows.Count <> 0 Then
            cmdAceptaFormaCobro.Enabled = True
        Else
            cmdAceptaFormaCobro.Enabled = False
        End If
        TextBox23.Focus()
        cmdEliminaFormaCobro.Enabled = False
    End Sub

End Class
End Namespace

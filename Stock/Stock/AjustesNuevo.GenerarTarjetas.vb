' Maintains the card-number (TPY) detail grid of a stock adjustment form and handles the keyboard,
' date and file-picking events around it. The range methods validate a start/end range against the
' database and store the available count in the shared field contador. The two Generar methods
' then add or overwrite one zero-padded range row in detTarjetas, using EstadoDetalle8 and the
' 1-based Linea_8 as the add/edit state that EliminarTpy and the grid selection also set.
' Separately, the expiry-date handlers check stock and load the lot number, and Button1 imports a
' spreadsheet and reconciles product quantities with the loaded serial rows.
#Region "Imports"
Imports System.Data.SqlClient
Imports CrystalDecisions.Shared
Imports System.ComponentModel
Imports System.Data.Common
Imports System.Data.OleDb
#End Region

Namespace Stock

    Partial Public Class AjustesNuevo
        Inherits System.Windows.Forms.Form


        ''' <summary>
        ''' Builds a range row whose end is derived from the start plus the count in contador, so
        ''' the matching range check must have run first. Example: TextBox5 "000120" and contador 5
        ''' give DesdeE 120 and HastaE 124, and TextBox20 is set to "124".
        ''' </summary>
        Private Function GenerarTarjetasMenos() As Boolean
            Try

                ' The table schema is built only when the table is empty, so existing rows and
                ' columns are kept across calls.
                If detTarjetas.Rows.Count = 0 Then
                    MakeTableTarjeta()
                End If

                Dim CantAux As Long
                Dim caden As String = ""

                ' Val reads leading digits only and drops leading zeros, so "000120" becomes 120
                ' and non-numeric text becomes 0.
                Dim DesdeE As Long = Val(TextBox5.Text.Trim)

                Dim HastaE As Long
                TextBox20.Text = Val(TextBox5.Text) + (contador - 1)
                HastaE = Val(TextBox20.Text.Trim)

                ' EstadoDetalle8 = 2 means a grid row is being edited. In that case the row at
                ' Linea_8 - 1 is overwritten instead of appending a new one, and CodProducto keeps
                ' its old value.
                If EstadoDetalle8 = 2 Then
                    'Modificar
                    caden = ""
                    ' Restores the leading zeros lost by Val, padding to the length typed in
                    ' TextBox5. Example: "000120" has length 6 and 120 has length 3, so three
                    ' zeros give "000120".
                    If DesdeE.ToString.Trim.Length <> TextBox5.Text.Trim.Length Then
                        CantAux = (TextBox5.Text.Trim.Length - DesdeE.ToString.Trim.Length)
                        For i = 1 To CantAux
                            caden = caden & "0"
                        Next
                    End If

                    caden = caden.Trim & DesdeE.ToString.Trim



                    detTarjetas.Rows(Linea_8 - 1)("NumTpy") = TextBox5.Text
                    detTarjetas.Rows(Linea_8 - 1)("Cantidad") = contador
                    detTarjetas.Rows(Linea_8 - 1)("CantidadTotal") = CantidadAux
                    detTarjetas.Rows(Linea_8 - 1)("DesdeCodigo") = caden.Trim

                    caden = ""

                    ' The end code is padded to the length of the start text, not its own.
                    ' Example: start "000120" and end 124 give "000124", while CuatroUltimo below
                    ' keeps the unpadded "124".
                    If HastaE.ToString.Trim.Length <> TextBox5.Text.Trim.Length Then
                        CantAux = (TextBox5.Text.Trim.Length - HastaE.ToString.Trim.Length)
                        For i = 1 To CantAux
                            caden = caden & "0"
                        Next

                    End If
                    caden = caden.Trim & HastaE.ToString.Trim
                    detTarjetas.Rows(Linea_8 - 1)("HastaCodigo") = caden.Trim
                    detTarjetas.Rows(Linea_8 - 1)("CuatroPrimero") = TextBox5.Text.Trim
                    detTarjetas.Rows(Linea_8 - 1)("CuatroUltimo") = TextBox20.Text.Trim
                    detTarjetas.Rows(Linea_8 - 1)("Anteriores") = 1
                    detTarjetas.Rows(Linea_8 - 1)("Despues") = 1
                    ' Clearing both state values returns the form to add mode, so the next call
                    ' appends instead of editing again.
                    Linea_8 = 0
                    EstadoDetalle8 = 0
                Else
                    Dim linea1 As Integer

                    ' Lin is 1-based and the new row's index is computed from the count before
                    ' adding. This assumes Rows.Count equals the number of rows that will be
                    ' visible.
                    linea1 = detTarjetas.Rows.Count() + 1
                    caden = ""
                    Dim nuevaFilaT As DataRow = detTarjetas.NewRow
                    nuevaFilaT("Lin") = linea1
                    detTarjetas.Rows.Add(nuevaFilaT)
                    detTarjetas.Rows(linea1 - 1)("CodProducto") = TextBox9.Tag


                    If DesdeE.ToString.Trim.Length <> TextBox5.Text.Trim.Length Then
                        CantAux = (TextBox5.Text.Trim.Length - DesdeE.ToString.Trim.Length)
                        For xx As Long = 1 To CantAux
                            caden = caden & "0"
                        Next

                    End If
                    caden = caden.Trim & DesdeE.ToString.Trim
                    detTarjetas.Rows(linea1 - 1)("NumTpy") = TextBox5.Text.Trim
                    detTarjetas.Rows(linea1 - 1)("Cantidad") = contador
                    detTarjetas.Rows(linea1 - 1)("CantidadTotal") = CantidadAux
                    detTarjetas.Rows(linea1 - 1)("DesdeCodigo") = caden.Trim

                    caden = ""

                    If HastaE.ToString.Trim.Length <> TextBox5.Text.Trim.Length Then
                        CantAux = (TextBox5.Text.Trim.Length - HastaE.ToString.Trim.Length)
                        For i = 1 To CantAux
                            caden = caden & "0"
                        Next

                    End If

                    caden = caden.Trim & HastaE.ToString.Trim
                    detTarjetas.Rows(linea1 - 1)("HastaCodigo") = caden.Trim
                    detTarjetas.Rows(linea1 - 1)("CuatroPrimero") = TextBox5.Text.Trim
                    detTarjetas.Rows(linea1 - 1)("CuatroUltimo") = TextBox20.Text.Trim
                    detTarjetas.Rows(linea1 - 1)("Anteriores") = 1
                    detTarjetas.Rows(linea1 - 1)("Despues") = 1
                End If

                ' Rebinding and restyling after every change keeps the grid in step with
                ' detTarjetas. The current cell is then moved to the last row.
                dgTarjeta.DataSource = detTarjetas
                MakeStyleTarjeta()

                Dim a3 As Integer = (detTarjetas.Rows.Count() - 1)
                Dim celda As New DataGridCell(a3, 0)
                dgTarjeta.CurrentCell = celda

                Return True
            Catch ex As Exception
                ' Errors are swallowed here and only reported through the False result, unlike
                ' GenerarTarjetas which shows the exception text.
                Return False
            End Try
        End Function

        ''' <summary>
        ''' Checks a start/end range for the product through SentTransferencias and leaves the
        ''' quantity found in contador for GenerarTarjetasMenos. It returns "0" on success and a
        ''' user message otherwise. When TextBox9.Tag is 0, no branch assigns the result, so the
        ''' function returns Nothing.
        ''' </summary>
        Private Function CargarTarjetas(ByVal codigo As Long, ByVal desde As String, ByVal hasta As String, ByVal cantotal As Long, ByVal sucursal As Long) As String

            Dim dt As New DataTable

            If TextBox9.Tag = 0 Then
            Else
                dr = SentTransferencias.CargarTarjetas(codigo, desde.Trim, hasta.Trim, sucursal, 1)
                If dr.HasRows = False Then
                    dr.Close()
                    CargarTarjetas = "No existen Números de TPY´S en el rango ingresado....Verifique!!!"
                Else
                    Try
                        ' Only the CANTIDAD of the last row read is kept, so the query is expected
                        ' to return a single total.
                        While dr.Read
                            contador = dr("CANTIDAD")
                        End While
                        If contador = 0 Then
                            CargarTarjetas = "No existen Números de TPY´S en el rango ingresado....Verifique!!!"
                            ' Exit Function inside Try still runs Finally, so the reader is closed
                            ' on every path that reaches the Try.
                            Exit Function
                        End If
                    Catch ex As Exception
                        CargarTarjetas = "Ha ocurrido un error durante la Transferencia de Tpy´s"
                        Exit Function
                    Finally
                        dr.Close()
                    End Try

                    CargarTarjetas = "0"
                End If


            End If
        End Function
        ''' <summary>
        ''' Same row building as GenerarTarjetasMenos, but the end of the range is taken as typed in
        ''' TextBox20 instead of being derived from contador. Cantidad is end minus start plus one.
        ''' Example: 120 to 124 gives 5.
        ''' </summary>
        Private Function GenerarTarjetas() As Boolean
            Try

                If detTarjetas.Rows.Count = 0 Then
                    MakeTableTarjeta()
                End If

                Dim CantAux As Long
                Dim caden As String = ""

                Dim DesdeE As Long = Val(TextBox5.Text.Trim)
                Dim HastaE As Long = Val(TextBox20.Text.Trim)

                ' caden is still empty at this point, so the choice between editing and appending
                ' depends only on EstadoDetalle8.
                If EstadoDetalle8 = 2 And caden = "" Then
                    'Modificar
                    caden = ""
                    If DesdeE.ToString.Trim.Length <> TextBox5.Text.Trim.Length Then
                        CantAux = (TextBox5.Text.Trim.Length - DesdeE.ToString.Trim.Length)
                        For i = 1 To CantAux
                            caden = caden & "0"
                        Next
                    End If

                    caden = caden.Trim & DesdeE.ToString.Trim



                    detTarjetas.Rows(Linea_8 - 1)("NumTpy") = TextBox5.Text
                    ' CInt can throw on values outside the Integer range. That exception lands in
                    ' the Catch, which shows it and returns False.
                    detTarjetas.Rows(Linea_8 - 1)("Cantidad") = (CInt(Val(TextBox20.Text.Trim) - Val(TextBox5.Text.Trim)) + 1)
                    detTarjetas.Rows(Linea_8 - 1)("CantidadTotal") = CantidadAux
                    detTarjetas.Rows(Linea_8 - 1)("DesdeCodigo") = caden.Trim

                    caden = ""

                    If HastaE.ToString.Trim.Length <> TextBox5.Text.Trim.Length Then
                        CantAux = (TextBox5.Text.Trim.Length - HastaE.ToString.Trim.Length)
                        For i = 1 To CantAux
                            caden = caden & "0"
                        Next

                    End If
                    caden = caden.Trim & HastaE.ToString.Trim
                    detTarjetas.Rows(Linea_8 - 1)("HastaCodigo") = caden.Trim
                    detTarjetas.Rows(Linea_8 - 1)("CuatroPrimero") = TextBox5.Text.Trim
                    detTarjetas.Rows(Linea_8 - 1)("CuatroUltimo") = TextBox20.Text.Trim
                    detTarjetas.Rows(Linea_8 - 1)("Anteriores") = 1
                    detTarjetas.Rows(Linea_8 - 1)("Despues") = 1
                    Linea_8 = 0
                    EstadoDetalle8 = 0
                Else
                    Dim linea1 As Integer

                    linea1 = detTarjetas.Rows.Count() + 1
                    caden = ""
                    Dim nuevaFilaT As DataRow = detTarjetas.NewRow
                    nuevaFilaT("Lin") = linea1
                    detTarjetas.Rows.Add(nuevaFilaT)
                    ' The product code comes from TextBox9.Tag, which the range checks also test
                    ' for 0 before querying.
                    detTarjetas.Rows(linea1 - 1)("CodProducto") = TextBox9.Tag


                    If DesdeE.ToString.Trim.Length <> TextBox5.Text.Trim.Length Then
                        CantAux = (TextBox5.Text.Trim.Length - DesdeE.ToString.Trim.Length)
                        For xx As Long = 1 To CantAux
                            caden = caden & "0"
                        Next

                    End If
                    caden = caden.Trim & DesdeE.ToString.Trim
                    detTarjetas.Rows(linea1 - 1)("NumTpy") = TextBox5.Text.Trim
                    detTarjetas.Rows(linea1 - 1)("Cantidad") = (CInt(Val(TextBox20.Text.Trim) - Val(TextBox5.Text.Trim)) + 1)
                    detTarjetas.Rows(linea1 - 1)("CantidadTotal") = CantidadAux
                    detTarjetas.Rows(linea1 - 1)("DesdeCodigo") = caden.Trim

                    caden = ""

                    If HastaE.ToString.Trim.Length <> TextBox5.Text.Trim.Length Then
                        CantAux = (TextBox5.Text.Trim.Length - HastaE.ToString.Trim.Length)
                        For i = 1 To CantAux
                            caden = caden & "0"
                        Next

                    End If

                    caden = caden.Trim & HastaE.ToString.Trim
                    detTarjetas.Rows(linea1 - 1)("HastaCodigo") = caden.Trim
                    detTarjetas.Rows(linea1 - 1)("CuatroPrimero") = TextBox5.Text.Trim
                    detTarjetas.Rows(linea1 - 1)("CuatroUltimo") = TextBox20.Text.Trim
                    detTarjetas.Rows(linea1 - 1)("Anteriores") = 1
                    detTarjetas.Rows(linea1 - 1)("Despues") = 1
                End If

                dgTarjeta.DataSource = detTarjetas
                MakeStyleTarjeta()

                Dim a3 As Integer = (detTarjetas.Rows.Count() - 1)
                Dim celda As New DataGridCell(a3, 0)
                dgTarjeta.CurrentCell = celda

                Return True
            Catch ex As Exception
                MsgBox(ex.ToString)
                Return False
            End Try
        End Function

        Private Sub pbAgregarTpy_Click(ByVal sender As System.Object, _
                 ByVal e As System.EventArgs) Handles pbAgregarTpy.Click
            CargarTpy()
        End Sub

        Private Sub pbEliminarTpy_Click(ByVal sender As System.Object, _
                ByVal e As System.EventArgs) Handles pbEliminarTpy.Click
            EliminarTpy()
        End Sub

        ''' <summary>
        ''' Removes the selected range row after confirmation. Linea_8 must be a 1-based selected
        ''' line, and 0 means nothing is selected, so nothing happens.
        ''' </summary>
        Private Sub EliminarTpy()

            If detTarjetas.Rows.Count = 0 Then
                TextBox5.Focus()
                Exit Sub
            End If

            If Not Linea_8 = 0 Then

                Dim esperar As New frmMensaje
                ' The prompt names the row's NUMTPY. Column names in a DataRow are matched
                ' case-insensitively, so this reads the NumTpy column.
                esperar.lblMensaje.Text = "Desea eliminar el Detalle " & detTarjetas.Rows(Linea_8 - 1)("NUMTPY") & " "
                esperar.ShowDialog()

                If esperar.DialogResult = Windows.Forms.DialogResult.Yes Then
                    Dim dts3 As New DataSet
                    Dim i As Integer
                    i = Linea_8 - 1

                    ' Delete removes a newly added row at once, but a row loaded as unchanged
                    ' stays in Rows marked Deleted. That is why the renumbering loop skips rows in
                    ' that state.
                    detTarjetas.Rows(i).Delete()
                    EstadoDetalle8 = 0
                    Linea_8 = 0

                    For i = 0 To detTarjetas.Rows.Count() - 1
                        If detTarjetas.Rows(i).RowState <> DataRowState.Deleted Then
                            ' Lin is set to the position in Rows plus one, and that position still
                            ' counts rows marked Deleted.
                            detTarjetas.Rows(i)("Lin") = i + 1
                        End If
                    Next

                    ' With no rows left, the grid's styles and data source are cleared so it shows
                    ' no stale columns.
                    If detTarjetas.Rows.Count() = 0 Then
                        dgTarjeta.TableStyles.Clear()
                        dgTarjeta.DataSource = Nothing
                    End If
                    MakeStyleTarjeta()
                    TextBox5.Text = ""
                    TextBox20.Text = ""

                    TextBox5.Focus()
                Else
                    ' Answering No puts the form back in edit mode for the selected row, so the
                    ' next Generar call overwrites that row instead of appending.
                    EstadoDetalle8 = 2
                End If
                esperar.Dispose()
            End If

        End Sub

        ''' <summary>
        ''' Shows the range panel Panel3 over the other panels, which are disabled meanwhile. F2
        ''' does the same, and cmdSalirRango or Escape reverses it.
        ''' </summary>
        Private Sub cmdMostrarTPY_Click(ByVal sender As System.Object, _
           ByVal e As System.EventArgs) Handles cmdMostrarTPY.Click
            DeshabilitarPaneles()
            Panel3.Visible = True
            Panel3.BringToFront()
            cmdSalirRango.Focus()
        End Sub

        Private Sub cmdSalirRango_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdSalirRango.Click
            HabilitarPaneles()
            Panel3.Visible = False
            TextBox9.Focus()
        End Sub

        Public Sub Controlar_vencimiento()
            ' The masked date boxes show "  /  /    " when empty, so the check runs only when both
            ' dates have been entered.
            If Fecha2.Text <> "  /  /    " And Fecha1.Text <> "  /  /    " Then

                Dim fec As Date
                Dim fecAct As Date

                Dim fecSis As Date
                Dim NF As Integer

                If Fecha2.Text = "" Then Exit Sub
                fec = If(Fecha2.Text = "", CDate(""), CDate(Fecha2.Text))
                fecAct = Fecha1.Text
                fecSis = Date.Today
                ' NF is positive before expiry, 0 on the day and negative after it. Both fecSis
                ' and fec are at midnight.
                NF = DateDiff(DateInterval.Day, fecSis, fec)
                Dim Noti As String
                ' Example: an expiry date three days after today gives NF = 3 and the message
                ' "faltan 3 días para el vencimiento"; exactly one day ahead uses its own wording.
                If NF > 1 Then
                    Noti = "faltan " & NF & " días para el vencimiento"
                    Mensaje(Noti, WinPopup1)
                End If
                If NF = 1 Then
                    Noti = "Mañana es la fecha de vencimiento"
                    Mensaje(Noti, WinPopup1)
                End If
                If NF = 0 Then
                    Noti = "La fecha de vencimiento es hoy"
                    Mensaje(Noti, WinPopup1)
                End If
                If NF < 0 Then
                    ' NF is negated so the message shows a positive number of days past expiry.
                    Noti = "Pasarón " & (-NF) & " días del vencimiento"
                    Mensaje(Noti, WinPopup1)
                End If
            End If
        End Sub


        ''' <summary>
        ''' Like CargarTarjetas, but it queries sentAjustes without the extra flag and also prepares
        ''' the grid. It builds the table schema when empty, restyles, and binds detTarjetas or
        ''' clears the data source. It returns "0" on success or a user message.
        ''' </summary>
        Private Function CargarTarjetasValidadas(ByVal codigo As Long, ByVal desde As String, ByVal hasta As String, ByVal cantotal As Long, ByVal sucursal As Long) As String
            Dim cantidadaux As Long
            Dim dt As New DataTable

            If TextBox9.Tag = 0 Then
            Else
                ' When rows already exist, they are copied into the local dt; otherwise
                ' MakeTableTarjeta creates the schema before the grid is styled below.
                If detTarjetas.Rows.Count > 0 Then
                    dt = detTarjetas.Copy
                Else
                    MakeTableTarjeta()
                End If

                dr = sentAjustes.CargarTarjetasValidadas(codigo, desde.Trim, hasta.Trim, sucursal)
                If dr.HasRows = False Then
                    dr.Close()
                    CargarTarjetasValidadas = "No existen Números de TPY´S en el rango ingresado....Verifique!!!"
                Else
                    Try
                        While dr.Read
                            contador = dr("CANTIDAD")
                        End While
                        If contador = 0 Then
                            CargarTarjetasValidadas = "No existen Números de TPY´S en el rango ingresado....Verifique!!!"
                            Exit Function
                        End If
                    Catch ex As Exception
                        CargarTarjetasValidadas = "Ha ocurrido un error durante la Venta de Tpy´s"
                        Exit Function
                    Finally
                        dr.Close()
                    End Try
                    MakeStyleTarjeta()

                    If detTarjetas.Rows.Count > 0 Then

                        dgTarjeta.DataSource = detTarjetas
                        Dim a3 As Integer = (detTarjetas.Rows.Count() - 1)
                        Dim celda As New DataGridCell(a3, 0)
                    Else
                        dgTarjeta.DataSource = Nothing
                    End If
                    CargarTarjetasValidadas = "0"

                End If


            End If
        End Function
        ''' <summary>
        ''' Form-wide shortcuts: Ctrl+Alt+C starts the Windows calculator, and F2, F3 and F4 open
        ''' Panel3, Panel8 and Panel9 with the other panels disabled. Escape closes only the first
        ''' visible panel, checked in the order Panel1, Panel8, Panel9, Panel3, then re-enables the
        ''' rest.
        ''' </summary>
        Private Sub Ajustes_KeyDown(ByVal sender As Object, ByVal e As KeyEventArgs) Handles Me.KeyDown

            If e.Control And e.Alt And e.KeyCode = Keys.C Then

                Dim MyCalculator As New Process
                MyCalculator.StartInfo.FileName = "calc.exe"
                MyCalculator.StartInfo.Arguments = "  "
                MyCalculator.Start()
            End If
            If e.KeyCode = Keys.F2 Then
                DeshabilitarPaneles()
                Panel3.Visible = True
                Panel3.BringToFront()
                cmdSalirRango.Focus()
            End If

            If e.KeyCode = Keys.F3 Then
                DeshabilitarPaneles()
                Panel8.Visible = True
                Panel8.BringToFront()


                ' The panel's text box is disabled so focus starts on the panel's button.
                TextBox21.Enabled = False
                Button4.Focus()

            End If
            If e.KeyCode = Keys.F4 Then
                DeshabilitarPaneles()
                Panel9.Visible = True
                Panel9.BringToFront()


                TextBox19.Enabled = False
                Button6.Focus()


            End If

            If e.KeyCode = Keys.Escape Then
                If Panel1.Visible Then
                    Panel1.Visible = False
                    HabilitarPaneles()
                    Exit Sub
                End If
                If Panel8.Visible Then
                    Panel8.Visible = False
                    HabilitarPaneles()
                    Exit Sub
                End If
                If Panel9.Visible Then
                    Panel9.Visible = False
                    HabilitarPaneles()
                    Exit Sub

                End If

                If Panel3.Visible Then
                    Panel3.Visible = False
                    HabilitarPaneles()
                    Exit Sub

                End If
            End If
        End Sub


        Private Sub TextBox21_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox21.TextChanged
        End Sub

        Private Sub TextBox9_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox9.TextChanged
        End Sub

        ''' <summary>
        ''' Up and Down arrows move between the product box, the expiry date and the lot box, giving
        ''' a vertical field order.
        ''' </summary>
        Private Sub Fecha3_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Fecha3.KeyDown
            Select Case e.KeyCode
                Case Keys.Up
                    TextBox9.Focus()
                Case Keys.Down
                    TextBox45.Focus()
            End Select
        End Sub

        Private Sub Fecha3_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Fecha3.KeyPress
            Dim ascci As Short
            ascci = Asc(e.KeyChar)
            If ascci = 13 Then
                TextBox45.Focus()
            End If

            ' A read-only date box swallows every key, and character code 0 is also swallowed.
            If Fecha3.ReadOnly = True Then e.Handled = True
            If ascci = 0 Then e.Handled = True
        End Sub

        Private Sub Fecha3_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Fecha3.TextChanged
        End Sub

        ''' <summary>
        ''' In VB, And binds tighter than Or, so an editable date is rejected when it is the empty
        ''' mask or not exactly 10 characters (dd/mm/yyyy). Focus is then sent back and the checks
        ''' below are skipped.
        ''' </summary>
        Private Sub Fecha3_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Fecha3.Validated
            If Fecha3.ReadOnly = False And Fecha3.Text = "  /  /    " Or Fecha3.ReadOnly = False And Fecha3.TextLength <> 10 Then
                Mensaje("Debe cargar una Fecha de Vencimiento!!", WinPopup1)
                Fecha3.Focus()
                Exit Sub
            ElseIf Fecha3.ReadOnly = True Then
                Fecha3.Text = ""
            End If
            If Not (Fecha3.Text = "  /  /    ") Then
                ' Comparing against today's date string drops the time of day, so an expiry date
                ' equal to today also triggers the warning.
                If CDate(Fecha3.Text) <= CDate(Now.ToShortDateString) Then
                    Mensaje("La fecha de Vencimiento es menor o igual a la fecha de hoy!!", WinPopup1)
                End If


                'Controlamos si el producto con el nro de vencimiento ingresado existen en stock en la Sucursal utilizada

                If RadioButton2.Checked = True Then

                    ' SQL Server style 103 formats FECHAVCTO as dd/mm/yyyy, and LIKE '%' plus the
                    ' typed date matches values ending with it. Only rows with quantity above zero
                    ' for this product and branch count. Single quotes in the date are doubled so
                    ' they cannot end the SQL literal.
                    Dim fechavcto As String = funcion.ExecuteScalar("SELECT TOP 1 CONVERT(VARCHAR(10), FECHAVCTO, 103) AS FECHAVCTO, * FROM PRODUCTOSUCURSALVENCIMIENTO WHERE CODPRODUCTO = " & TextBox9.Tag & " AND CODSUCURSAL = " & TextBox2.Tag & " AND CONVERT(VARCHAR(10),FECHAVCTO,103) LIKE '%" & Fecha3.Text.Trim.Replace("'", "''") & "' AND CANTIDAD > 0")


                    ' An empty result or a date that differs from the typed one means no stock
                    ' exists for that expiry date in the branch.
                    If String.IsNullOrEmpty(fechavcto) OrElse CDate(Fecha3.Text.Trim) <> CDate(fechavcto) Then
                        Mensaje("El Producto con la Fecha de vencimiento cargado no tiene Stock en esta Sucursal!", WinPopup1)
                    Else
                        CargarLote()
                    End If
                End If

                ' CargarLote runs whenever the date is not the empty mask, whether or not the
                ' stock check above ran or passed.
                CargarLote()
            End If


        End Sub

        Private Sub TextBox45_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox45.KeyDown
            Select Case e.KeyCode
                Case Keys.Up
                    Fecha3.Focus()
                Case Keys.Down
                    TxtMoneda3.Focus()
            End Select
        End Sub

        Private Sub TextBox45_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox45.KeyPress
            Dim ascci As Short
            ascci = Asc(e.KeyChar)
            If ascci = 13 Then TxtMoneda3.Focus()

            If ascci = 0 Then e.Handled = True
        End Sub

        Private Sub TextBox45_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox45.TextChanged
        End Sub

        Private Sub TextBox45_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox45.Validated
        End Sub
        ''' <summary>
        ''' Fills the lot box from the stock record matching product, branch and expiry date with
        ''' quantity above zero. ISNULL turns a missing lot into an empty string, so the box is
        ''' cleared rather than filled with a null.
        ''' </summary>
        Public Sub CargarLote()
            Dim lote As String = funcion.ExecuteScalar("SELECT ISNULL(LOTE,'') AS LOTE FROM PRODUCTOSUCURSALVENCIMIENTO WHERE CODPRODUCTO = " & TextBox9.Tag & " AND CODSUCURSAL = " & TextBox2.Tag & " AND CONVERT(VARCHAR(10),FECHAVCTO,103) LIKE '%" & Fecha3.Text.Trim.Replace("'", "''") & "' AND CANTIDAD > 0 ")

            TextBox45.Text = lote
        End Sub
        Private Sub dgDetalle_Navigate(ByVal sender As Object, ByVal ne As System.Windows.Forms.NavigateEventArgs) Handles dgDetalle.Navigate
        End Sub

        ''' <summary>
        ''' Imports a spreadsheet through LeerArchivoT, then reconciles each adjustment line of line
        ''' type ESN with the serial rows in detDsn. A line's Cantidad is set to the number of
        ''' detDsn rows for its product.
        ''' </summary>
        Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
            Call SeleccionarDirectorio()

            Call LeerArchivoT()


            Dim linea2 As Long
            Dim sumCant As Decimal
            Dim aux22 As Long = 0
            If detAjustes.Rows.Count = 0 Then
                aux22 = 1
            End If

            ' aux22 = 0 keeps rescanning from the first row. It becomes 1 when the scan reaches
            ' the last row or when detAjustes is empty.
            Do While aux22 = 0
                Dim ix As Long
                ix = detAjustes.Rows.Count - 1
                For iw = 0 To ix
                    sumCant = 0
                    If detAjustes.Rows(iw)("CodLinea") = ESN Then

                        ' The filter leaves only this product's serial rows in the default view,
                        ' so its Count is the number of valid serials for the line.
                        detDsn.DefaultView.RowFilter = " CodProducto = " & detAjustes.Rows(iw)("CodProducto")
                        If detDsn.DefaultView.Count <> detAjustes.Rows(iw)("Cantidad") Then
                            Mensaje("Se ajusta la cantidad del producto segun los ESN ingresados como validos...", WinPopup1)
                            detAjustes.Rows(iw)("Cantidad") = detDsn.DefaultView.Count
                            Linea = (detAjustes.Rows(iw)("Lin"))
                            ' A line with no valid serials is passed to EliminarDetalleSinSerie
                            ' through the shared Linea. Exit For then restarts the scan from row
                            ' 0, because the rows after it may have moved.
                            If detDsn.DefaultView.Count = 0 Then
                                Call EliminarDetalleSinSerie()
                                detDsn.DefaultView.RowFilter = ""
                                aux22 = 0
                                If detAjustes.Rows.Count = 0 Then
                                    aux22 = 1
                                End If
                                Exit For
                            End If
                        End If
                        ' The filter is cleared after each line so detDsn's default view is left
                        ' unfiltered for other code.
                        detDsn.DefaultView.RowFilter = ""
                        dgDetalle.Select(iw)

                    End If
                    If iw = (detAjustes.Rows.Count - 1) Then
                        aux22 = 1
                    End If
                Next
            Loop
        End Sub

        ''' <summary>
        ''' Reads the file whose path SeleccionarDirectorio stored in the shared field directorio.
        ''' </summary>
        Private Sub LeerOtroT()

            Call Leerotro(directorio)
        End Sub

        ''' <summary>
        ''' Lets the user pick an .xls or .xlsx file and stores its full path in directorio for the
        ''' readers. It returns True only when the dialog is confirmed, and the dialog is disposed
        ''' on both paths.
        ''' </summary>
        Private Function SeleccionarDirectorio() As Boolean
            Archivos = New OpenFileDialog
            Archivos.Title = "Seleccione el Archivo de origen...."
            Archivos.Filter = "Todos los Archivos de Microsoft Excel(*.xls)|*.xls|(*.xlsx)|*.xlsx"

            If Archivos.ShowDialog() = DialogResult.OK Then
                directorio = Archivos.FileName
                Archivos.Dispose()
                Principal.MDI.Refresh()
                Return True

            End If
            Archivos.Dispose()
            Return False
        End Function


    End Class

End Namespace

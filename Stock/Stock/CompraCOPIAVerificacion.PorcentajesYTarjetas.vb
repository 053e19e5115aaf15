' Two detail lists on the purchase form are handled here, plus the table and grid-style builders
' behind them. The first list holds a percentage per client type, and the second holds card-code
' ranges per product. Values typed in text boxes are checked and written into the rows of
' detPorcentajePrecio or detTarjeta, and then the matching DataGrid is rebound and restyled.
' Shared fields carry the mode between calls. Linea_5 and EstadoDetalle5 mark the percentage row
' loaded for editing (2 = editing). Linea_8 and EstadoDetalle8 do the same for card rows (1 = add,
' 2 = edit), so CargarLineaPorcentajePrecio must run before AgregarPorcentaje can update a row in
' place.
Imports System.Text.RegularExpressions

Namespace Stock
Partial Public Class CompraCOPIAVerificacion
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Checks the client type and percentage typed by the user and rejects duplicates when not
    ''' editing. It then lets MakeDataSetPorcentajePrecio store the row, rebinds the grid to it and
    ''' clears the editors through AgregarNuevoPorcentaje.
    ''' </summary>
    Public Sub AgregarPorcentaje()
        Dim i As Integer
        Dim myCell As DataGridCell

        If TextBox18.Text = "" Then
            Mensaje("Ingrese un tipo de Cliente", WinPopup1)
            TextBox18.Focus()
            Exit Sub
        End If
        If TxtMoneda22.Text = "" Then
            Mensaje("Ingrese un porcentaje", WinPopup1)
            TxtMoneda22.Focus()
            Exit Sub
        End If
        ' Val returns 0 for text that does not start with a number, so "abc" is refused here as
        ' well as "0".
        If Val(TxtMoneda22.Text) = 0 Then
            Mensaje("El porcentaje no puede ser 0", WinPopup1)
            TxtMoneda22.Focus()
            Exit Sub
        End If

        ' The duplicate check is skipped while a loaded row is being edited (EstadoDetalle5 = 2),
        ' because that row would otherwise match its own client type.
        If Not EstadoDetalle5 = 2 Then
            For i = 0 To detPorcentajePrecio.Rows.Count - 1
                If detPorcentajePrecio.Rows(i)("TIPOCLIENTE") = TextBox18.Text Then
                    Mensaje("Este tipo de Cliente ya ha sido ingresado", WinPopup1)
                    ' On a duplicate the editors are reset for a fresh entry instead of keeping
                    ' the rejected input.
                    AgregarNuevoPorcentaje()
                    Exit Sub
                End If
            Next
        End If

        ' Writing the row is left to MakeDataSetPorcentajePrecio. Afterwards the grid is bound to
        ' the table in myDataSet2 and the cursor is put on the last row.
        Call MakeDataSetPorcentajePrecio()
        Call MakeDataStylePorcentajePrecio()
        dgPorcentajePrecio.DataSource = myDataSet2.Tables("detPorcentajePrecio")

        i = detPorcentajePrecio.Rows.Count - 1
        myCell = New DataGridCell(i, 0)
        dgPorcentajePrecio.CurrentCell = myCell

        Call AgregarNuevoPorcentaje()
    End Sub
    ''' <summary>
    ''' Linea_5 is a 1-based row number, and 0 means no row is selected, in which case no
    ''' confirmation is shown. Whatever the outcome, the grid is rebound (or emptied) and the
    ''' editors are reset at the end.
    ''' </summary>
    Private Sub EliminarPorcentajePrecio()
        Dim BLATCH As DataSet
        Dim X As Integer

        If Linea_5 = 0 Then
        Else
            Dim frmMensajes As New frmMensaje

            frmMensajes.lblMensaje.Text = "Desea eliminar este Porcentaje?"
            frmMensajes.ShowDialog()

            If frmMensajes.DialogResult = Windows.Forms.DialogResult.Yes Then

                ' The selection is cleared before deleting, so a later delete needs a new row
                ' choice.
                X = Linea_5 - 1
                Linea_5 = 0

                BLATCH = New DataSet
                Try
                    detPorcentajePrecio.Rows(X).Delete()
                Catch ex As Exception
                    Mensaje("Seleccione una Linea!", WinPopup1)
                End Try
                For X = 0 To detPorcentajePrecio.Rows.Count - 1
                    detPorcentajePrecio.Rows(X).Item("Lin") = X + 1
                Next
                ' Edit mode ends, so the next AgregarPorcentaje runs the duplicate check again.
                EstadoDetalle5 = 0
            Else
                ' When the user declines, only the highlighted grid row is unselected and the data
                ' is left as it was.
                dgPorcentajePrecio.UnSelect(dgPorcentajePrecio.CurrentRowIndex)
            End If
            frmMensajes.Dispose()
        End If


        ' With rows left, the cursor goes to the last row. With none, the table styles and data
        ' source are removed so the grid shows nothing.
        If detPorcentajePrecio.Rows.Count <> 0 Then
            dgPorcentajePrecio.DataSource = myDataSet2.Tables("detPorcentajePrecio")
            Dim myCell As New DataGridCell(detPorcentajePrecio.Rows.Count - 1, 0)
            dgPorcentajePrecio.CurrentCell = myCell
        Else
            dgPorcentajePrecio.TableStyles.Clear()
            dgPorcentajePrecio.DataSource = Nothing
        End If
        AgregarNuevoPorcentaje()
    End Sub
    ''' <summary>
    ''' Copies row Linea_5 (1-based) into the editors. The code goes in TextBox18.Tag and the
    ''' visible type in its Text. Setting EstadoDetalle5 = 2 tells AgregarPorcentaje that this is an
    ''' edit.
    ''' </summary>
    Private Sub CargarLineaPorcentajePrecio()
        TextBox18.Tag = detPorcentajePrecio.Rows(Linea_5 - 1).Item("CodTipoCliente")
        TextBox18.Text = detPorcentajePrecio.Rows(Linea_5 - 1).Item("TipoCliente")
        Label48.Text = detPorcentajePrecio.Rows(Linea_5 - 1).Item("DesTipoCliente")

        Dim VALOR As Decimal = detPorcentajePrecio.Rows(Linea_5 - 1).Item("Porcentaje")
        TxtMoneda22.TextoSQL(VALOR)

        TextBox18.Focus()
        EstadoDetalle5 = 2
    End Sub
    ''' <summary>
    ''' Up and Down arrows move focus from Fecha1 to the fields above and below it.
    ''' </summary>
    Private Sub Fecha1_KeyDown1(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Fecha1.KeyDown
        Select Case e.KeyCode
            Case Keys.Up : TextBox4.Focus()
            Case Keys.Down : TextBox7.Focus()
        End Select
    End Sub

    ''' <summary>
    ''' Checks a card-number range typed in TextBox5 (first) and TextBox20 (last) and then hands it
    ''' to GenerarTarjetas. Both ends must be at least 11 characters, of equal length and all
    ''' digits, with first ≤ last. The range must not collide with ranges already listed, must not
    ''' exceed the purchased quantity and must not already exist in TPY for the product.
    ''' </summary>
    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        If TxtMoneda3.Text = "" Then TxtMoneda3.Text = 0
        ' Leaving both numbers blank skips card generation and moves straight on to the next step
        ' of the form.
        If TextBox5.Text.Trim.Length = 0 And TextBox20.Text.Trim.Length = 0 Then
            Call HabilitarPaneles()
            Panel6.Visible = False
            TextBox9.Focus()
            CapturarRangos()
            Return
        End If
        If TextBox5.Text.Trim.Length = 0 Then
            Mensaje("Ingrese el Primer Número", WinPopup1)
            TextBox5.Focus()
            Return
        End If
        If TextBox20.Text.Trim.Length = 0 Then
            Mensaje("Ingrese el Último Número", WinPopup1)
            TextBox20.Focus()
            Return
        End If
        If TextBox5.Text.Trim.Length < 11 Then
            Mensaje("El Primer Número debe tener al menos 11 Digitos", WinPopup1)
            TextBox5.Focus()
            Return
        End If
        If TextBox20.Text.Trim.Length < 11 Then
            Mensaje("El Último Número debe tener al menos 11 Digitos", WinPopup1)
            TextBox20.Focus()
            Return
        End If
        If Not TextBox5.Text.Trim.Length = TextBox20.Text.Trim.Length Then
            Mensaje("Los Numeros deben tener la misma Longitud", WinPopup1)
            TextBox5.Focus()
            Return
        End If
        Try
            ' Length is already known to be at least 11 here, so taking the last four characters
            ' cannot run past the start of the text.
            CuatroPrimero = TextBox5.Text.Trim.Substring(TextBox5.Text.Trim.Length - 4)
            CuatroUltimo = TextBox20.Text.Trim.Substring(TextBox20.Text.Trim.Length - 4)
        Catch ex As Exception
            MsgBox(ex.ToString)
        End Try
        If Not IsNumeric(CuatroPrimero) Then
            Mensaje("Los Cuatro Últimos digitos del Primer Número no es válido", WinPopup1)
            TextBox5.Focus()
            Return
        End If
        If Not IsNumeric(CuatroUltimo) Then
            Mensaje("Los Cuatro Últimos digitos del Último Número no es válido", WinPopup1)
            TextBox20.Focus()
            Return
        End If
        ' Val compares numeric values, so leading zeros do not matter: 00000001000 and 1000 are
        ' equal here.
        If Val(TextBox5.Text.Trim) > Val(TextBox20.Text.Trim) Then
            Mensaje("El Primer Número debe ser menor al Último Número", WinPopup1)
            TextBox5.Focus()
            Return
        End If

        Dim CantidadAuxiliar As Decimal = CDec(Val(CuatroUltimo.Trim) - Val(CuatroPrimero.Trim)) + 1
        Dim CantidadAcumulada As Decimal = 0

        ' Example for the overlap test: a stored range 00000001000–00000001009 and a typed range
        ' 00000001005–00000001020 collide, because the first typed end lies inside the stored
        ' range.
        Dim i As Long = 0

        While i <= detTarjeta.Rows.Count - 1
            ' This compares strings, not numbers. That lines up with numeric order only while
            ' every stored code has the same length as the typed numbers. The range is refused when
            ' an end falls inside, or it encloses, a stored range of the same product, only in add mode
            ' (EstadoDetalle8 = 1).
            If ((TextBox5.Text.Trim >= detTarjeta.Rows(i).Item("DesdeCodigo") And TextBox5.Text.Trim <= detTarjeta.Rows(i).Item("HastaCodigo")) _
                Or (TextBox20.Text.Trim >= detTarjeta.Rows(i).Item("DesdeCodigo") And TextBox20.Text.Trim <= detTarjeta.Rows(i).Item("HastaCodigo")) _
                Or (TextBox5.Text.Trim <= detTarjeta.Rows(i).Item("DesdeCodigo") And TextBox20.Text.Trim >= detTarjeta.Rows(i).Item("HastaCodigo"))) _
                And (EstadoDetalle8 = 1) And detTarjeta.Rows(i).Item("CodProducto") = TextBox9.Tag Then
                Mensaje("El Rango ingresado no es válido...", WinPopup1)
                TextBox5.Focus()
                Exit Sub
            End If
            i = i + 1
        End While

        ' Sums Cantidad over every listed range of the same product (matched on TextBox9.Tag) to
        ' get the number of cards already assigned.
        i = 0
        While i <= detTarjeta.Rows.Count - 1
            If detTarjeta.Rows(i).Item("CodProducto") = TextBox9.Tag Then CantidadAcumulada += detTarjeta.Rows(i).Item("Cantidad")
            i = i + 1
        End While
        If IsDBNull(CantidadAcumulada) Then CantidadAcumulada = 0

        Dim CA As Decimal
        CA = CantidadAcumulada + (CDec(Val(TextBox20.Text.Trim) - Val(TextBox5.Text.Trim)) + 1)

        ' In add mode, assigned plus new cards must not exceed CantidadAux. Example: CantidadAux
        ' 20 with 10 already listed allows the range 00000001000–00000001009 (10 cards, total 20),
        ' but an 11-card range is refused and both boxes are cleared.
        If CantidadAcumulada + (CDec(Val(TextBox20.Text.Trim) - Val(TextBox5.Text.Trim)) + 1) > CantidadAux And EstadoDetalle8 = 1 Then
            Mensaje("El rango no corresponde a la cantidad ingresada...Verifique!!!", WinPopup1)
            TextBox5.Text = ""
            TextBox20.Text = ""
            TextBox5.Focus()
            Exit Sub
        End If

        ' IsNumeric above only looked at the last four characters. This check requires every
        ' character of both numbers to be a digit.
        If Not Regex.IsMatch(TextBox5.Text.Trim, "^[0-9]+$") OrElse Not Regex.IsMatch(TextBox20.Text.Trim, "^[0-9]+$") Then
            Mensaje("Los Numeros solo pueden contener digitos", WinPopup1)
            TextBox5.Focus()
            Exit Sub
        End If

        ' Validar_Tabla is asked about TPY rows of this product whose NUMTPY lies between the two
        ' numbers. Any result above zero is treated as an already generated range.
        If funcion.Validar_Tabla("CODTPY", "TPY", "NUMTPY BETWEEN " & TextBox5.Text.Trim & " AND " & TextBox20.Text.Trim & " AND CODPRODUCTO = " & TextBox9.Tag & "---", "", EmpCodigo) > 0 Then
            Mensaje("El Rango de Tpy ingresado ya fue Generado...", WinPopup1)
            TextBox5.Focus()
            Exit Sub
        End If

        ' On success both boxes are cleared so the next range can be typed.
        If GenerarTarjetas() Then
            MsgBox("Generación de Códigos de Tarjetas Finalizada Exitosamente....", MsgBoxStyle.Information, "Tarjetas")
            TextBox5.Text = ""
            TextBox20.Text = ""
            TextBox5.Focus()
        Else
            MsgBox("Ha ocurrido un error durante la generación...", MsgBoxStyle.Exclamation, "Tarjetas")
        End If

    End Sub
    ''' <summary>
    ''' Writes the checked range into detTarjeta, either overwriting row Linea_8 (edit mode) or
    ''' appending a new row, and then rebinds and restyles dgTarjeta. It returns False after showing
    ''' any exception, and in that case changes already made to the row are kept.
    ''' </summary>
    Private Function GenerarTarjetas() As Boolean

        Try
            If detTarjeta.Rows.Count = 0 Then Call MakeTableTarjeta()

            Dim li As Integer
            Dim i As Long
            Dim Num As String = ""
            Dim Desde As Long = Val(TextBox5.Text.Trim)
            Dim Hasta As Long = Val(TextBox20.Text.Trim)

            ' Each edge is rebuilt from its numeric value and left-padded with zeros to the typed
            ' length. Example: "00000001000" gives Val 1000, which is "1000" as text, so 11 − 4 =
            ' 7 zeros are prefixed and 00000001000 comes back.
            If EstadoDetalle8 = 2 Then
                Num = ""
                If Not CStr(Desde).Trim.Length = TextBox5.Text.Trim.Length Then
                    li = TextBox5.Text.Trim.Length - CStr(Desde).Trim.Length
                    For i = 1 To li
                        Num = Num & "0"
                    Next
                End If
                Num = Trim(Num.Trim & CStr(Desde).Trim)
                detTarjeta.Rows(Linea_8 - 1).Item("CodProducto") = TextBox5.Tag
                detTarjeta.Rows(Linea_8 - 1).Item("NumTpy") = TextBox5.Text
                ' Cantidad is the inclusive count, Hasta − Desde + 1. For 00000001000–00000001009
                ' that is 10.
                detTarjeta.Rows(Linea_8 - 1).Item("Cantidad") = Val(TextBox20.Text.Trim) - Val(TextBox5.Text.Trim) + 1
                detTarjeta.Rows(Linea_8 - 1).Item("CantidadTotal") = CantidadAux
                detTarjeta.Rows(Linea_8 - 1).Item("DesdeCodigo") = Num.Trim
                Num = ""
                If Not CStr(Hasta).Trim.Length = TextBox5.Text.Trim.Length Then
                    li = TextBox5.Text.Trim.Length - CStr(Hasta).Trim.Length
                    For i = 1 To li
                        Num = Num & "0"
                    Next
                End If
                Num = Trim(Num.Trim & CStr(Hasta).Trim)
                detTarjeta.Rows(Linea_8 - 1).Item("HastaCodigo") = Num.Trim
                detTarjeta.Rows(Linea_8 - 1).Item("CuatroPrimero") = TextBox5.Text.Trim
                detTarjeta.Rows(Linea_8 - 1).Item("CuatroUltimo") = TextBox20.Text.Trim
                detTarjeta.Rows(Linea_8 - 1).Item("Anteriores") = 1
                detTarjeta.Rows(Linea_8 - 1).Item("Despues") = 1

                ' After the overwrite, the selection is cleared and the form goes back to add mode
                ' for the next range.
                Linea_8 = 0
                EstadoDetalle8 = 1
            Else
                ' The new row is added at the end of the table, so its index is Nuevo − 1 and its
                ' Lin is Nuevo. For example, with 3 rows already listed, the new row gets Lin 4 at
                ' index 3.
                Dim Nuevo As Integer = detTarjeta.Rows.Count + 1
                Num = ""
                Dim NewRow As DataRow = detTarjeta.NewRow
                NewRow("Lin") = Nuevo
                detTarjeta.Rows.Add(NewRow)
                detTarjeta.Rows(Nuevo - 1).Item("CodProducto") = TextBox9.Tag
                If Not CStr(Desde).Trim.Length = TextBox5.Text.Trim.Length Then
                    li = TextBox5.Text.Trim.Length - CStr(Desde).Trim.Length
                    For i = 1 To li
                        Num = Num & "0"
                    Next
                End If
                Num = Trim(Num.Trim & CStr(Desde).Trim)
                detTarjeta.Rows(Nuevo - 1).Item("NumTpy") = TextBox5.Text.Trim
                detTarjeta.Rows(Nuevo - 1).Item("Cantidad") = Val(TextBox20.Text.Trim) - Val(TextBox5.Text.Trim) + 1
                detTarjeta.Rows(Nuevo - 1).Item("CantidadTotal") = CantidadAux
                detTarjeta.Rows(Nuevo - 1).Item("DesdeCodigo") = Num.Trim
                Num = ""
                If Not CStr(Hasta).Trim.Length = TextBox5.Text.Trim.Length Then
                    li = TextBox5.Text.Trim.Length - CStr(Hasta).Trim.Length
                    For i = 1 To li
                        Num = Num & "0"
                    Next
                End If
                Num = Trim(Num.Trim & CStr(Hasta).Trim)
                detTarjeta.Rows(Nuevo - 1).Item("HastaCodigo") = Num.Trim
                detTarjeta.Rows(Nuevo - 1).Item("CuatroPrimero") = TextBox5.Text.Trim
                detTarjeta.Rows(Nuevo - 1).Item("CuatroUltimo") = TextBox20.Text.Trim
                detTarjeta.Rows(Nuevo - 1).Item("Anteriores") = 1
                detTarjeta.Rows(Nuevo - 1).Item("Despues") = 1
            End If

            ' The style is rebuilt on each call, and the cursor is moved to the last row so the
            ' range just written is visible.
            dgTarjeta.DataSource = detTarjeta
            Call MakeStyleTarjeta()

            Dim myCell As New DataGridCell(detTarjeta.Rows.Count - 1, 0)
            dgTarjeta.CurrentCell = myCell
            Return True
        Catch ex As Exception
            MsgBox(ex.ToString)
            Return False
        End Try
    End Function

#Region "Creacion de Tablas y DataGrid"
    ''' <summary>
    ''' The table name detEsn matches the MappingName in MakeStyleDSN, which is what lets that style
    ''' apply to this table.
    ''' </summary>
    Private Function MakeTableDsn()
        detDsn = New DataTable("detEsn")
        Dim Línea As DataColumn = New DataColumn("Lin", GetType(Long))
        Dim Cod As DataColumn = New DataColumn("CodProducto", GetType(String))
        Dim Descripcion As DataColumn = New DataColumn("Descripcion", GetType(String))
        Dim Serie As DataColumn = New DataColumn("ESN", GetType(String))
        ' Cantidad is stored as text in this table, not as a number.
        Dim Cantidad As DataColumn = New DataColumn("Cantidad", GetType(String))
        'Definición de la estructura de los detalles... 
        detDsn.Columns.Add(Línea)
        detDsn.Columns.Add(Cod)
        detDsn.Columns.Add(Descripcion)
        detDsn.Columns.Add(Serie)
        detDsn.Columns.Add(Cantidad)
    End Function
    Private Function MakeTableSimcard()
        ' The table name SimCard matches the MappingName in MakeStyleSimcard, so that style
        ' applies to this table when it is bound.
        detSimcard = New DataTable("SimCard")
        Dim Línea As DataColumn = New DataColumn("Lin", GetType(Long))
        Dim Cod As DataColumn = New DataColumn("CodProducto", GetType(String))
        Dim Descripcion As DataColumn = New DataColumn("Descripcion", GetType(String))
        Dim Serie As DataColumn = New DataColumn("NUMSIMCARD", GetType(String))
        Dim Cantidad As DataColumn = New DataColumn("Cantidad", GetType(String))
        'Definición de la estructura de los detalles... 
        detSimcard.Columns.Add(Línea)
        detSimcard.Columns.Add(Cod)
        detSimcard.Columns.Add(Descripcion)
        detSimcard.Columns.Add(Serie)
        detSimcard.Columns.Add(Cantidad)
    End Function
    'Creando el Formato para el grilla TARJETA'
    Private Function MakeStyleTarjeta()
        Dim gridStyle As New DataGridTableStyle()
        gridStyle.MappingName = "Tarjeta"
        gridStyle.AlternatingBackColor = Color.LightGray
        gridStyle.AllowSorting = False
        Dim TextCol As DataGridTextBoxColumn

        TextCol = New DataGridTextBoxColumn()
        TextCol.MappingName = "Lin"
        TextCol.HeaderText = "Línea"
        TextCol.Width = 50
        gridStyle.GridColumnStyles.Add(TextCol)

        TextCol = New DataGridTextBoxColumn()
        TextCol.MappingName = "CodProducto"
        TextCol.HeaderText = "CodProducto"
        TextCol.Width = 0
        gridStyle.GridColumnStyles.Add(TextCol)

        TextCol = New DataGridTextBoxColumn()
        TextCol.MappingName = "Descripcion"
        TextCol.HeaderText = "Descripcion"
        TextCol.Width = 0
        gridStyle.GridColumnStyles.Add(TextCol)

        TextCol = New DataGridTextBoxColumn()
        TextCol.MappingName = "DesdeCodigo"
        TextCol.HeaderText = "Desde"
        TextCol.Width = 85
        gridStyle.GridColumnStyles.Add(TextCol)

        TextCol = New DataGridTextBoxColumn()
        TextCol.MappingName = "HastaCodigo"
        TextCol.HeaderText = "Hasta"
        TextCol.Width = 85
        gridStyle.GridColumnStyles.Add(TextCol)

        TextCol = New DataGridTextBoxColumn()
        TextCol.MappingName = "Cantidad"
        TextCol.HeaderText = "Cantidad"
        TextCol.Width = 62
        gridStyle.GridColumnStyles.Add(TextCol)

        TextCol = New DataGridTextBoxColumn()
        TextCol.MappingName = "CantidadTotal"
        TextCol.HeaderText = "Cantidad Total"
        TextCol.Width = 80
        gridStyle.GridColumnStyles.Add(TextCol)

        gridStyle.SelectionBackColor = System.Drawing.Color.PaleGreen
        ' Clearing existing styles before adding stops a second style with the same mapping name
        ' from piling up on repeated calls.
        dgTarjeta.ReadOnly = True
        dgTarjeta.TableStyles.Clear()
        dgTarjeta.TableStyles.Add(gridStyle)
    End Function
    'Creando el Formato para el grilla DSN'
    Private Function MakeStyleDSN()
        Dim gridStyle As New DataGridTableStyle()
        gridStyle.MappingName = "detEsn"
        gridStyle.AlternatingBackColor = Color.LightGray
        gridStyle.AllowSorting = False
        Dim TextCol As DataGridTextBoxColumn

        TextCol = New DataGridTextBoxColumn()
        TextCol.MappingName = "Lin"
        TextCol.HeaderText = "Línea"
        TextCol.Width = 50
        gridStyle.GridColumnStyles.Add(TextCol)

        TextCol = New DataGridTextBoxColumn()
        TextCol.MappingName = "CodProducto"
        TextCol.HeaderText = "CodProducto"
        TextCol.Width = 0
        gridStyle.GridColumnStyles.Add(TextCol)

        TextCol = New DataGridTextBoxColumn()
        TextCol.MappingName = "Descripcion"
        TextCol.HeaderText = "Descripcion"
        TextCol.Width = 0
        gridStyle.GridColumnStyles.Add(TextCol)

        TextCol = New DataGridTextBoxColumn()
        TextCol.MappingName = "ESN"
        TextCol.HeaderText = "ESN"
        TextCol.Width = Me.Width - 525
        gridStyle.GridColumnStyles.Add(TextCol)

        TextCol = New DataGridTextBoxColumn()
        TextCol.MappingName = "Cantidad"
        TextCol.HeaderText = "Cantidad"
        TextCol.Width = 62
        gridStyle.GridColumnStyles.Add(TextCol)

        gridStyle.SelectionBackColor = System.Drawing.Color.PaleGreen
        dgDsn.ReadOnly = True
        dgDsn.TableStyles.Clear()
        dgDsn.TableStyles.Add(gridStyle)
    End Function
    'Creando el Formato para el grilla SIMCARD'
    Private Function MakeStyleSimcard()
        Dim gridStyle As New DataGridTableStyle()
        gridStyle.MappingName = "SimCard"
        gridStyle.AlternatingBackColor = Color.LightGray
        gridStyle.AllowSorting = False
        Dim TextCol As DataGridTextBoxColumn

        TextCol = New DataGridTextBoxColumn()
        TextCol.MappingName = "Lin"
        TextCol.HeaderText = "Línea"
        TextCol.Width = 50
        gridStyle.GridColumnStyles.Add(TextCol)

        TextCol = New DataGridTextBoxColumn()
        TextCol.MappingName = "CodProducto"
        TextCol.HeaderText = "CodProducto"
        TextCol.Width = 0
        gridStyle.GridColumnStyles.Add(TextCol)

        TextCol = New DataGridTextBoxColumn()
        TextCol.MappingName = "Descripcion"
        TextCol.HeaderText = "Descripcion"
        TextCol.Width = 0
        gridStyle.GridColumnStyles.Add(TextCol)

        TextCol = New DataGridTextBoxColumn()
        TextCol.MappingName = "NUMSIMCARD"
        TextCol.HeaderText = "Número"
        TextCol.Width = Me.Width - 530
        gridStyle.GridColumnStyles.Add(TextCol)

        TextCol = New DataGridTextBoxColumn()
        TextCol.MappingName = "Cantidad"
        TextCol.HeaderText = "Cantidad"
        TextCol.Width = 50
        gridStyle.GridColumnStyles.Add(TextCol)

        gridStyle.SelectionBackColor = System.Drawing.Color.PaleGreen
        dgSimcard.ReadOnly = True
        dgSimcard.TableStyles.Clear()
        dgSimcard.TableStyles.Add(gridStyle)
    End Function
    ''' <summary>
    ''' Shows previously generated ranges: purchase number, product barcode, both range edges and
    ''' the quantity. The style applies only to a bound table named Rangos.
    ''' </summary>
    Private Function MakeStyleRangosGenerados()
        Dim gridStyle As New DataGridTableStyle()
        gridStyle.MappingName = "Rangos"
        gridStyle.AlternatingBackColor = Color.LightGray
        gridStyle.AllowSorting = False
        Dim TextCol As DataGridTextBoxColumn
        TextCol = New DataGridTextBoxColumn()
        TextCol.MappingName = "NumCompra"
        TextCol.HeaderText = "Compra Nro."
        TextCol.Width = 80
        gridStyle.GridColumnStyles.Add(TextCol)
        TextCol = New DataGridTextBoxColumn()
        TextCol.MappingName = "CodigoBarra"
        TextCol.HeaderText = "Cod. Producto"
        TextCol.Width = 90
        gridStyle.GridColumnStyles.Add(TextCol)
        TextCol = New DataGridTextBoxColumn()
        TextCol.MappingName = "Rango1"
        TextCol.HeaderText = "Desde"
        TextCol.Width = 120
        gridStyle.GridColumnStyles.Add(TextCol)
        TextCol = New DataGridTextBoxColumn()
        TextCol.MappingName = "Rango2"
        TextCol.HeaderText = "Hasta"
        TextCol.Width = 120
        gridStyle.GridColumnStyles.Add(TextCol)
        TextCol = New DataGridTextBoxColumn()
        TextCol.MappingName = "Cantidad"
        TextCol.HeaderText = "Cantidad"
        TextCol.Width = 85
        gridStyle.GridColumnStyles.Add(TextCol)

        gridStyle.SelectionBackColor = System.Drawing.Color.PaleGreen
        ' Making the grid read-only means rows are shown here and cannot be edited in place.
        dgRangosGenerados.ReadOnly = True
        dgRangosGenerados.TableStyles.Clear()
        dgRangosGenerados.TableStyles.Add(gridStyle)

    End Function
#End Region

End Class
End Namespace

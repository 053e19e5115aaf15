' Keeps two in-memory detail lists on a purchase form: a markup percentage for each client type,
' and ranges of numbered card codes for each product. Each list goes from text boxes into a
' DataTable, then into a read-only DataGrid with a table style rebuilt on every refresh. Two pairs
' of shared fields decide whether input replaces a row or adds one. When EstadoDetalle5 or
' EstadoDetalle8 equals 2, Linea_5 or Linea_8 names the 1-based row being edited. Otherwise a new
' row is appended with Lin set to its position. The card path runs from Button1_Click's checks
' into GenerarTarjetas, and the percentage path from AgregarPorcentaje into
' MakeDataSetPorcentajePrecio.
Namespace Stock
Partial Public Class CompraCOPIA
    Inherits System.Windows.Forms.Form

#Region " Windows Form Designer generated code "


#End Region


#Region "CARGAR TABLA DE DETALLE Porcentaje"

    ''' <summary>
    ''' Builds a fresh empty percentage table. The current detPorcentajePrecio is replaced, so any
    ''' rows it held are lost. Porcentaje is stored as String and is converted back to Decimal only
    ''' when a row is loaded for editing.
    ''' </summary>
    Private Function MakeTablePorcentajePrecio()
        detPorcentajePrecio = New DataTable("detPorcentajePrecio")
        Dim dtCol6 As DataColumn
        Dim dtCol7 As DataColumn
        Dim dtCol8 As DataColumn
        Dim dtCol9 As DataColumn
        Dim dtCol10 As DataColumn

        dtCol6 = New DataColumn("Lin", GetType(Long))
        dtCol7 = New DataColumn("CodTipoCliente", GetType(Long))
        dtCol8 = New DataColumn("TipoCliente", GetType(String))
        dtCol9 = New DataColumn("DesTipoCliente", GetType(String))
        dtCol10 = New DataColumn("Porcentaje", GetType(String))

        detPorcentajePrecio.Columns.Add(dtCol6)
        detPorcentajePrecio.Columns.Add(dtCol7)
        detPorcentajePrecio.Columns.Add(dtCol8)
        detPorcentajePrecio.Columns.Add(dtCol9)
        detPorcentajePrecio.Columns.Add(dtCol10)

    End Function

    Private Function MakeDataSetPorcentajePrecio()

        ' Tables.Add throws if a table with the same name is already in the DataSet, so the table
        ' is registered only on the first save.
        If myDataSet2.Tables.Contains("detPorcentajePrecio") = False Then
            myDataSet2.Tables.Add(detPorcentajePrecio)
        End If
        ' A value of 2 is set by CargarLineaPorcentajePrecio and means overwrite the 1-based row
        ' Linea_5. Both fields are cleared afterwards, so the next save appends again.
        If EstadoDetalle5 = 2 Then
            detPorcentajePrecio.Rows(Linea_5 - 1).Item("CodTipoCliente") = TextBox18.Tag
            detPorcentajePrecio.Rows(Linea_5 - 1).Item("TipoCliente") = TextBox18.Text
            detPorcentajePrecio.Rows(Linea_5 - 1).Item("DesTipoCliente") = Label48.Text
            detPorcentajePrecio.Rows(Linea_5 - 1).Item("Porcentaje") = TxtMoneda22.Text
            Linea_5 = 0
            EstadoDetalle5 = 0
        Else
            Dim NumeroLinea As Integer
            Dim Dr As DataRow
            ' Lin is 1-based and equals the new row's position. For example, with 3 rows the new
            ' row gets Lin 4 and is then reached at index 3, which matches the index Rows.Add gave
            ' it.
            NumeroLinea = detPorcentajePrecio.Rows.Count + 1
            Dr = detPorcentajePrecio.NewRow()
            Dr("Lin") = NumeroLinea
            detPorcentajePrecio.Rows.Add(Dr)
            detPorcentajePrecio.Rows(NumeroLinea - 1).Item("CodTipoCliente") = TextBox18.Tag
            detPorcentajePrecio.Rows(NumeroLinea - 1).Item("TipoCliente") = TextBox18.Text
            detPorcentajePrecio.Rows(NumeroLinea - 1).Item("DesTipoCliente") = Label48.Text
            detPorcentajePrecio.Rows(NumeroLinea - 1).Item("Porcentaje") = TxtMoneda22.Text
        End If

    End Function

    ''' <summary>
    ''' Called on every add. Clearing TableStyles first matters because the collection refuses a
    ''' second style with the same MappingName "detPorcentajePrecio".
    ''' </summary>
    Private Function MakeDataStylePorcentajePrecio()
        Dim SCCgridStyle As New DataGridTableStyle
        SCCgridStyle.MappingName = "detPorcentajePrecio"
        SCCgridStyle.AlternatingBackColor = Color.LightGray

        Dim dgtbcolEstilo6 As New DataGridTextBoxColumn
        dgtbcolEstilo6.MappingName = "Lin"
        dgtbcolEstilo6.HeaderText = "Línea"
        ' A width of 0 hides the line number, which is kept only so rows can be matched to
        ' Linea_5.
        dgtbcolEstilo6.Width = 0
        SCCgridStyle.GridColumnStyles.Add(dgtbcolEstilo6)

        dgtbcolEstilo6 = New DataGridTextBoxColumn
        dgtbcolEstilo6.MappingName = "DesTipoCliente"
        dgtbcolEstilo6.HeaderText = "Tipo de Cliente"
        dgtbcolEstilo6.Width = 180
        SCCgridStyle.GridColumnStyles.Add(dgtbcolEstilo6)

        dgtbcolEstilo6 = New DataGridTextBoxColumn
        dgtbcolEstilo6.MappingName = "Porcentaje"
        dgtbcolEstilo6.HeaderText = "Porcentaje"
        dgtbcolEstilo6.Width = 80
        SCCgridStyle.GridColumnStyles.Add(dgtbcolEstilo6)
        SCCgridStyle.SelectionBackColor = Color.PaleGreen

        dgPorcentajePrecio.ReadOnly = True
        dgPorcentajePrecio.TableStyles.Clear()
        dgPorcentajePrecio.TableStyles.Add(SCCgridStyle)
    End Function


    ''' <summary>
    ''' Clears the three editors for the next entry without touching EstadoDetalle5. Callers that
    ''' finish an edit reset that state themselves.
    ''' </summary>
    Sub AgregarNuevoPorcentaje()

        TextBox18.Text = ""
        TxtMoneda22.Text = ""
        Label48.Text = ""
        TextBox18.Focus()
    End Sub

    Sub AgregarPorcentaje()

        If TextBox18.Text = "" Then
            Mensaje("Ingrese un tipo de Cliente", WinPopup1)
            TextBox18.Focus()
        ElseIf TxtMoneda22.Text = "" Then
            Mensaje("Ingrese un porcentaje", WinPopup1)
            TxtMoneda22.Focus()
        ElseIf Val(TxtMoneda22.Text) = 0 Then
            Mensaje("El porcentaje no puede ser 0", WinPopup1)
            TxtMoneda22.Focus()
        Else
            ' The duplicate check is skipped while editing, so a row can keep its own client type.
            ' As a result, an edit can also change a row to a type another row already has.
            If EstadoDetalle5 <> 2 Then
                Dim Producto As Integer
                For Producto = 0 To (detPorcentajePrecio.Rows.Count - 1)
                    ' Column lookup by name falls back to a case-insensitive match, so
                    ' "TIPOCLIENTE" resolves to the TipoCliente column.
                    If detPorcentajePrecio.Rows(Producto).Item("TIPOCLIENTE") = TextBox18.Text Then
                        Mensaje("Este tipo de Cliente ya ha sido ingresado", WinPopup1)
                        AgregarNuevoPorcentaje()
                        Exit Sub
                    End If
                Next
            End If


            MakeDataSetPorcentajePrecio()
            MakeDataStylePorcentajePrecio()
            dgPorcentajePrecio.DataSource = myDataSet2.Tables("detPorcentajePrecio")
            Dim Fila As Integer
            ' After an append, the last row is the new one. After an edit, the cursor still moves
            ' to the last row, not to the edited one.
            Fila = detPorcentajePrecio.Rows.Count - 1
            Dim Celda As New DataGridCell(Fila, 0)

            dgPorcentajePrecio.CurrentCell = Celda
            AgregarNuevoPorcentaje()
        End If

    End Sub



    Private Sub EliminarPorcentajePrecio()

        Dim EliminarPorcentajePrecio As frmMensaje

        ' Linea_5 is 0 when no row is selected, so the confirmation step is skipped and only the
        ' grid refresh and the clearing of inputs run.
        If Linea_5 <> 0 Then
            EliminarPorcentajePrecio = New frmMensaje
            EliminarPorcentajePrecio.lblMensaje.Text = "Desea eliminar este Porcentaje?"
            EliminarPorcentajePrecio.ShowDialog()

            If EliminarPorcentajePrecio.DialogResult = Windows.Forms.DialogResult.Yes Then
                Dim ds As New DataSet
                Dim lineBorra As Integer
                lineBorra = Linea_5 - 1
                ' The selection is cleared before the delete is attempted. This way, a failed
                ' delete still leaves no stale line number behind.
                Linea_5 = 0
                Try

                    ' An index outside the row collection throws here and is reported as "no line
                    ' selected". DataRow.Delete removes a row at once only while it is still in
                    ' the Added state.
                    detPorcentajePrecio.Rows(lineBorra).Delete()
                Catch ex As Exception
                    Mensaje("Seleccione una Linea!", WinPopup1)
                End Try

                Dim LineasExistentes As Integer
                For LineasExistentes = 0 To (detPorcentajePrecio.Rows.Count - 1)
                    detPorcentajePrecio.Rows(LineasExistentes).Item("Lin") = LineasExistentes + 1
                Next
                EstadoDetalle5 = 0
            Else
                dgPorcentajePrecio.UnSelect(dgPorcentajePrecio.CurrentRowIndex)
            End If
            EliminarPorcentajePrecio.Dispose()
        End If

        'Refrescar Grilla
        If detPorcentajePrecio.Rows.Count <> 0 Then
            dgPorcentajePrecio.DataSource = myDataSet2.Tables("detPorcentajePrecio")
            Dim fila As Integer
            fila = detPorcentajePrecio.Rows.Count - 1
            Dim celda As New DataGridCell(fila, 0)
            dgPorcentajePrecio.CurrentCell = celda

        Else
            ' With no rows left, the grid is unbound and its style removed. The next
            ' AgregarPorcentaje rebuilds both through MakeDataStylePorcentajePrecio.
            dgPorcentajePrecio.TableStyles.Clear()
            dgPorcentajePrecio.DataSource = Nothing
        End If

        AgregarNuevoPorcentaje()
    End Sub

    ''' <summary>
    ''' Loads row Linea_5 into the editors and switches to edit mode. Linea_5 must already hold a
    ''' valid 1-based line number.
    ''' </summary>
    Private Sub CargarLineaPorcentajePrecio()

        TextBox18.Tag = detPorcentajePrecio.Rows(Linea_5 - 1).Item("CodTipoCliente")
        TextBox18.Text = detPorcentajePrecio.Rows(Linea_5 - 1).Item("TipoCliente")
        Label48.Text = detPorcentajePrecio.Rows(Linea_5 - 1).Item("DesTipoCliente")
        ' The stored string is converted implicitly to Decimal. This throws if the stored text is
        ' not numeric.
        Dim kilo As Decimal = detPorcentajePrecio.Rows(Linea_5 - 1).Item("Porcentaje")
        TxtMoneda22.TextoSQL(kilo)
        TextBox18.Focus()
        ' Marks edit mode, so the next save overwrites this row and skips the duplicate check.
        EstadoDetalle5 = 2

    End Sub

#End Region

    ''' <summary>
    ''' Arrow keys move focus between neighbouring inputs: Up goes to TextBox4 and Down goes to
    ''' TextBox7.
    ''' </summary>
    Private Sub Fecha1_KeyDown1(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Fecha1.KeyDown
        Select Case e.KeyCode
            Case Windows.Forms.Keys.Up
                TextBox4.Focus()
            Case Windows.Forms.Keys.Down
                TextBox7.Focus()
        End Select

    End Sub


    ''' <summary>
    ''' Validates a card number range and, if every check passes, hands it to GenerarTarjetas. Each
    ''' failing check shows a message, focuses the offending box and stops.
    ''' </summary>
    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        If TxtMoneda3.Text = "" Then
            TxtMoneda3.Text = 0
        End If

        ' Leaving both ends blank is not an error. It switches to the product and range panels and
        ' returns without generating anything.
        If TextBox5.Text.Trim.Length = 0 And TextBox20.Text.Trim.Length = 0 Then

            Call HabilitarPaneles()

            Panel6.Visible = False
            TextBox9.Focus()
            CapturarRangos()
            Exit Sub

        End If

        If TextBox5.Text.Trim.Length = 0 Then
            Mensaje("Ingrese el Primer Número", WinPopup1)
            TextBox5.Focus()
            Exit Sub

        End If

        If TextBox20.Text.Trim.Length = 0 Then
            Mensaje("Ingrese el Último Número", WinPopup1)
            TextBox20.Focus()
            Exit Sub
        End If

        ' Both ends must have at least 11 characters and the same length. The later string
        ' comparisons and the zero-padding rely on this.
        If TextBox5.Text.Trim.Length < 11 Then
            Mensaje("El Primer Número debe tener al menos 11 Digitos", WinPopup1)
            TextBox5.Focus()
            Exit Sub
        End If

        If TextBox20.Text.Trim.Length < 11 Then
            Mensaje("El Último Número debe tener al menos 11 Digitos", WinPopup1)
            TextBox20.Focus()
            Exit Sub
        End If

        If TextBox5.Text.Trim.Length <> TextBox20.Text.Trim.Length Then
            Mensaje("Los Numeros deben tener la misma Longitud", WinPopup1)
            TextBox5.Focus()
            Exit Sub
        End If

        Try
            ' Takes the last four characters of each end. The 11-character minimum guarantees that
            ' Substring has enough text to work with.
            CuatroPrimero = TextBox5.Text.Trim.Substring(TextBox5.Text.Trim.Length - 4)
            CuatroUltimo = TextBox20.Text.Trim.Substring(TextBox20.Text.Trim.Length - 4)
        Catch ex As Exception
            MsgBox(ex.ToString)
        End Try

        If IsNumeric(CuatroPrimero) <> True Then
            Mensaje("Los Cuatro Últimos digitos del Primer Número no es válido", WinPopup1)
            TextBox5.Focus()
            Exit Sub
        End If

        If IsNumeric(CuatroUltimo) <> True Then
            Mensaje("Los Cuatro Últimos digitos del Último Número no es válido", WinPopup1)
            TextBox20.Focus()
            Exit Sub
        End If


        ' Compares the ends numerically after Val, which reads only leading digits. The check for
        ' non-digit characters comes later, at the Like test.
        If Val(TextBox5.Text.Trim) > Val(TextBox20.Text.Trim) Then
            Mensaje("El Primer Número debe ser menor al Último Número", WinPopup1)
            TextBox5.Focus()
            Exit Sub
        End If

        Dim CantidadTotal As Decimal
        CantidadTotal = CDec(Val(CuatroUltimo.Trim) - Val(CuatroPrimero.Trim)) + 1
        Dim SumadorCantidad As Decimal = 0
        Dim Grilla As Long

        For Grilla = 0 To detTarjeta.Rows.Count - 1
            ' Rejects the range if either end falls inside, or it encloses, a range already listed
            ' for the same product. It runs only while EstadoDetalle8 = 1. The comparison is between strings,
            ' so it follows numeric order only because both ends have the same length and the
            ' stored ends are zero-padded to that length.
            If ((TextBox5.Text.Trim >= detTarjeta.Rows(Grilla).Item("DesdeCodigo") And _
               TextBox5.Text.Trim <= detTarjeta.Rows(Grilla).Item("HastaCodigo")) Or _
               (TextBox20.Text.Trim >= detTarjeta.Rows(Grilla).Item("DesdeCodigo") And _
               TextBox20.Text.Trim <= detTarjeta.Rows(Grilla).Item("HastaCodigo")) Or _
               (TextBox5.Text.Trim <= detTarjeta.Rows(Grilla).Item("DesdeCodigo") And _
               TextBox20.Text.Trim >= detTarjeta.Rows(Grilla).Item("HastaCodigo"))) And EstadoDetalle8 = 1 And detTarjeta.Rows(Grilla).Item("CodProducto") = TextBox9.Tag Then
                Mensaje("El Rango ingresado no es válido...", WinPopup1)
                TextBox5.Focus()
                Exit Sub
            End If
        Next

        ' Adds up the Cantidad of every listed range for the same product, including the row being
        ' edited when EstadoDetalle8 is 2.
        For Grilla = 0 To (detTarjeta.Rows.Count - 1)
            If detTarjeta.Rows(Grilla).Item("CodProducto") = TextBox9.Tag Then
                SumadorCantidad += detTarjeta.Rows(Grilla).Item("Cantidad")
            End If
        Next

        If IsDBNull(SumadorCantidad) Then
            SumadorCantidad = 0
        End If

        Dim Resultado As Decimal
        Resultado = SumadorCantidad + (CDec(Val(TextBox20.Text.Trim) - Val(TextBox5.Text.Trim)) + 1)

        ' While adding (EstadoDetalle8 = 1), the listed quantity plus the new range must not
        ' exceed CantidadAux. For example, 40 already listed plus 100 to 159 (60 codes) gives 100,
        ' which is rejected when CantidadAux is 90.
        If (SumadorCantidad + (CDec(Val(TextBox20.Text.Trim) - Val(TextBox5.Text.Trim)) + 1) > CantidadAux) And EstadoDetalle8 = 1 Then
            Mensaje("El rango no corresponde a la cantidad ingresada...Verifique!!!", WinPopup1)
            TextBox5.Text = ""
            TextBox20.Text = ""
            TextBox5.Focus()

            Exit Sub
        End If

        ' The pattern matches any text with at least one character outside 0-9, so only all-digit
        ' ends pass.
        If TextBox5.Text.Trim Like "*[!0-9]*" Or TextBox20.Text.Trim Like "*[!0-9]*" Then
            Mensaje("Los Números solo deben contener Dígitos", WinPopup1)
            TextBox5.Focus()
            Exit Sub
        End If

        ' Asks the database whether any stored code for this product and company EmpCodigo lies
        ' between the two ends. A result above zero blocks generation.
        If funcion.Validar_Tabla("CODTPY", "TPY", "NUMTPY BETWEEN " + TextBox5.Text.Trim + " AND " + _
           TextBox20.Text.Trim + " AND CODPRODUCTO = " & TextBox9.Tag & "---", "", EmpCodigo) > 0 Then
            Mensaje("El Rango de Tpy ingresado ya fue Generado...", WinPopup1)
            TextBox5.Focus()
            Exit Sub
        End If

        ' Success clears both ends for the next range. Failure leaves them in place, and
        ' GenerarTarjetas has already shown the exception.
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
    ''' Writes one range into detTarjeta, either replacing row Linea_8 or appending a row, then
    ''' rebinds dgTarjeta. It returns False after showing any exception.
    ''' </summary>
    Private Function GenerarTarjetas() As Boolean

        Try
            ' The table is rebuilt whenever it is empty, not only when it is first created.
            If detTarjeta.Rows.Count = 0 Then
                MakeTableTarjeta()
            End If

            Dim NumCaract As Integer
            Dim ContadorCarac As Long
            Dim CodTpy As String
            CodTpy = ""

            Dim DesdeAuxiliar As Long
            Dim HastaAuxiliar As Long


            ' Both ends are parsed into Long. Values beyond the Long range throw
            ' OverflowException, which the Catch turns into False.
            DesdeAuxiliar = Val(TextBox5.Text.Trim)
            HastaAuxiliar = Val(TextBox20.Text.Trim)

            If EstadoDetalle8 = 2 Then
                CodTpy = ""
                ' Val drops leading zeros, so zeros are added back up to the typed length. For
                ' example, "00012345678" (11 characters) gives 12345678 (8 digits), so three zeros
                ' restore "00012345678".
                If Not CStr(DesdeAuxiliar).Trim.Length = TextBox5.Text.Trim.Length Then
                    NumCaract = TextBox5.Text.Trim.Length - CStr(DesdeAuxiliar).Trim.Length
                    For ContadorCarac = 1 To NumCaract
                        CodTpy = CodTpy & "0"
                    Next
                End If
                CodTpy = CodTpy.Trim & CStr(DesdeAuxiliar).Trim

                detTarjeta.Rows(Linea_8 - 1).Item("CodProducto") = TextBox9.Tag
                detTarjeta.Rows(Linea_8 - 1).Item("NumTpy") = TextBox5.Text
                ' Quantity is inclusive of both ends. For example, 100 to 159 gives 60.
                detTarjeta.Rows(Linea_8 - 1).Item("Cantidad") = Val(TextBox20.Text.Trim) - Val(TextBox5.Text.Trim) + 1
                detTarjeta.Rows(Linea_8 - 1).Item("CantidadTotal") = CantidadAux
                detTarjeta.Rows(Linea_8 - 1).Item("DesdeCodigo") = CodTpy.Trim

                CodTpy = ""

                If Not CStr(HastaAuxiliar).Trim.Length = TextBox5.Text.Trim.Length Then
                    NumCaract = TextBox5.Text.Trim.Length - CStr(HastaAuxiliar).Trim.Length
                    For ContadorCarac = 1 To NumCaract
                        CodTpy = CodTpy & "0"
                    Next
                End If
                CodTpy = CodTpy.Trim & CStr(HastaAuxiliar).Trim

                detTarjeta.Rows(Linea_8 - 1).Item("HastaCodigo") = CodTpy.Trim
                detTarjeta.Rows(Linea_8 - 1).Item("CuatroPrimero") = TextBox5.Text.Trim
                detTarjeta.Rows(Linea_8 - 1).Item("CuatroUltimo") = TextBox20.Text.Trim
                detTarjeta.Rows(Linea_8 - 1).Item("Anteriores") = 1
                detTarjeta.Rows(Linea_8 - 1).Item("Despues") = 1

                ' Leaves edit mode and restores the state in which Button1_Click runs its overlap
                ' and quantity checks.
                Linea_8 = 0
                EstadoDetalle8 = 1

            Else

                Dim NumeroLinea As Integer
                Dim Dr As DataRow
                ' Appends with Lin equal to the new row's 1-based position, as in the percentage
                ' table.
                NumeroLinea = detTarjeta.Rows.Count + 1
                CodTpy = ""
                Dr = detTarjeta.NewRow()
                Dr("Lin") = NumeroLinea
                detTarjeta.Rows.Add(Dr)

                detTarjeta.Rows(NumeroLinea - 1).Item("CodProducto") = TextBox9.Tag

                If Not CStr(DesdeAuxiliar).Trim.Length = TextBox5.Text.Trim.Length Then
                    NumCaract = TextBox5.Text.Trim.Length - CStr(DesdeAuxiliar).Trim.Length
                    For ContadorCarac = 1 To NumCaract
                        CodTpy = CodTpy & "0"
                    Next
                End If
                CodTpy = CodTpy.Trim & CStr(DesdeAuxiliar).Trim

                detTarjeta.Rows(NumeroLinea - 1).Item("NumTpy") = TextBox5.Text.Trim
                detTarjeta.Rows(NumeroLinea - 1).Item("Cantidad") = Val(TextBox20.Text.Trim) - Val(TextBox5.Text.Trim) + 1
                detTarjeta.Rows(NumeroLinea - 1).Item("CantidadTotal") = CantidadAux
                detTarjeta.Rows(NumeroLinea - 1).Item("DesdeCodigo") = CodTpy.Trim

                CodTpy = ""

                If Not CStr(HastaAuxiliar).Trim.Length = TextBox5.Text.Trim.Length Then
                    NumCaract = TextBox5.Text.Trim.Length - CStr(HastaAuxiliar).Trim.Length
                    For ContadorCarac = 1 To NumCaract
                        CodTpy = CodTpy & "0"
                    Next
                End If
                CodTpy = CodTpy.Trim & CStr(HastaAuxiliar).Trim

                detTarjeta.Rows(NumeroLinea - 1).Item("HastaCodigo") = CodTpy.Trim
                detTarjeta.Rows(NumeroLinea - 1).Item("CuatroPrimero") = TextBox5.Text.Trim
                detTarjeta.Rows(NumeroLinea - 1).Item("CuatroUltimo") = TextBox20.Text.Trim
                detTarjeta.Rows(NumeroLinea - 1).Item("Anteriores") = 1
                detTarjeta.Rows(NumeroLinea - 1).Item("Despues") = 1

            End If

            ' The table is bound directly, not through myDataSet2. The style that follows takes
            ' effect only if the table's name equals its MappingName.
            dgTarjeta.DataSource = detTarjeta
            MakeStyleTarjeta()

            Dim Fila As Integer
            Fila = detTarjeta.Rows.Count - 1
            Dim Celda As New DataGridCell(Fila, 0)
            dgTarjeta.CurrentCell = Celda

            Return True
        Catch ex As Exception
            MsgBox(ex.ToString)
            Return False
        End Try

    End Function


    ''' <summary>
    ''' Builds an empty five-column table named "detEsn" and stores it in detDsn, replacing any
    ''' earlier table. Cantidad is kept as String.
    ''' </summary>
    Private Function MakeTableDsn()
        detDsn = New DataTable("detEsn")
        Dim dtCol1 As DataColumn
        Dim dtCol2 As DataColumn
        Dim dtCol3 As DataColumn
        Dim dtCol4 As DataColumn
        Dim dtCol5 As DataColumn

        dtCol1 = New DataColumn("Lin", GetType(Long))
        dtCol2 = New DataColumn("CodProducto", GetType(String))
        dtCol3 = New DataColumn("Descripcion", GetType(String))
        dtCol4 = New DataColumn("ESN", GetType(String))
        dtCol5 = New DataColumn("Cantidad", GetType(String))

        detDsn.Columns.Add(dtCol1)
        detDsn.Columns.Add(dtCol2)
        detDsn.Columns.Add(dtCol3)
        detDsn.Columns.Add(dtCol4)
        detDsn.Columns.Add(dtCol5)

    End Function

    ''' <summary>
    ''' Builds an empty five-column table named "SimCard" and stores it in detSimcard. It has the
    ''' same layout as the ESN table, except that the number column is NUMSIMCARD.
    ''' </summary>
    Private Function MakeTableSimcard()
        detSimcard = New DataTable("SimCard")
        Dim dtCol1 As DataColumn
        Dim dtCol2 As DataColumn
        Dim dtCol3 As DataColumn
        Dim dtCol4 As DataColumn
        Dim dtCol5 As DataColumn

        dtCol1 = New DataColumn("Lin", GetType(Long))
        dtCol2 = New DataColumn("CodProducto", GetType(String))
        dtCol3 = New DataColumn("Descripcion", GetType(String))
        dtCol4 = New DataColumn("NUMSIMCARD", GetType(String))
        dtCol5 = New DataColumn("Cantidad", GetType(String))


        detSimcard.Columns.Add(dtCol1)
        detSimcard.Columns.Add(dtCol2)
        detSimcard.Columns.Add(dtCol3)
        detSimcard.Columns.Add(dtCol4)
        detSimcard.Columns.Add(dtCol5)

    End Function

    ''' <summary>
    ''' Rebuilds the card grid style. The DataGrid applies it only to a bound table named "Tarjeta".
    ''' Clearing first avoids a duplicate-MappingName error on repeated calls.
    ''' </summary>
    Private Function MakeStyleTarjeta()
        Dim dtgStyle = New DataGridTableStyle
        dtgStyle.MappingName = "Tarjeta"
        dtgStyle.AlternatingBackColor = Color.LightGray
        ' Sorting is turned off, so the displayed order stays equal to the row order that
        ' line-number indexing relies on.
        dtgStyle.AllowSorting = False

        Dim dtgcolEstilo5 As New DataGridTextBoxColumn
        dtgcolEstilo5.MappingName = "Lin"
        dtgcolEstilo5.HeaderText = "Línea"
        dtgcolEstilo5.Width = 50
        dtgStyle.GridColumnStyles.Add(dtgcolEstilo5)

        dtgcolEstilo5 = New DataGridTextBoxColumn
        dtgcolEstilo5.MappingName = "CodProducto"
        dtgcolEstilo5.HeaderText = "CodProducto"
        ' A width of 0 hides the product code and description while keeping them in the style.
        dtgcolEstilo5.Width = 0
        dtgStyle.GridColumnStyles.Add(dtgcolEstilo5)

        dtgcolEstilo5 = New DataGridTextBoxColumn
        dtgcolEstilo5.MappingName = "Descripcion"
        dtgcolEstilo5.HeaderText = "Descripcion"
        dtgcolEstilo5.Width = 0
        dtgStyle.GridColumnStyles.Add(dtgcolEstilo5)

        dtgcolEstilo5 = New DataGridTextBoxColumn
        dtgcolEstilo5.MappingName = "DesdeCodigo"
        dtgcolEstilo5.HeaderText = "Desde"
        dtgcolEstilo5.Width = 85
        dtgStyle.GridColumnStyles.Add(dtgcolEstilo5)

        dtgcolEstilo5 = New DataGridTextBoxColumn
        dtgcolEstilo5.MappingName = "HastaCodigo"
        dtgcolEstilo5.HeaderText = "Hasta"
        dtgcolEstilo5.Width = 85
        dtgStyle.GridColumnStyles.Add(dtgcolEstilo5)

        dtgcolEstilo5 = New DataGridTextBoxColumn
        dtgcolEstilo5.MappingName = "Cantidad"
        dtgcolEstilo5.HeaderText = "Cantidad"
        dtgcolEstilo5.Width = 62
        dtgStyle.GridColumnStyles.Add(dtgcolEstilo5)

        dtgcolEstilo5 = New DataGridTextBoxColumn
        dtgcolEstilo5.MappingName = "CantidadTotal"
        dtgcolEstilo5.HeaderText = "Cantidad Total"
        dtgcolEstilo5.Width = 80
        dtgStyle.GridColumnStyles.Add(dtgcolEstilo5)

        dtgStyle.SelectionBackColor = Color.PaleGreen

        dgTarjeta.ReadOnly = True
        dgTarjeta.TableStyles.Clear()
        dgTarjeta.TableStyles.Add(dtgStyle)
    End Function

End Class
End Namespace

' Keeps two in-memory detail lists on the purchase form: one percentage per customer type, and
' ranges of card numbers per product. For percentages, AgregarPorcentaje validates the inputs.
' MakeDataSetPorcentajePrecio then overwrites or appends a row, and MakeDataStylePorcentajePrecio
' restyles the grid. CargarLineaPorcentajePrecio loads a row for editing, and
' EliminarPorcentajePrecio deletes one and renumbers the rest. EstadoDetalle5 (2 means editing)
' and the 1-based Linea_5 carry the edit state between these calls. For cards, Button1_Click
' checks a range against earlier ranges, CantidadAux and the database, and GenerarTarjetas writes
' it to detTarjeta under the EstadoDetalle8/Linea_8 pair.
Imports vbWindowsUI
Imports LaMarvin.Windows.Forms
Imports System.Windows.Forms
Imports BD.BaseDato
Imports System.Drawing
Imports System.Data.SqlClient
Imports WinPopup

Namespace Stock
Partial Public Class CompraCOPIAFennobex
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Replaces detPorcentajePrecio with a new empty table. Lin is the 1-based position of the row,
    ''' which the other percentage methods use as a row index (Lin - 1). Porcentaje is kept as text
    ''' and is converted to Decimal only when a row is loaded back for editing.
    ''' </summary>
    Private Function MakeTablePorcentajePrecio()

        detPorcentajePrecio = New DataTable("detPorcentajePrecio")
        Dim Col1 As New DataColumn("Lin", GetType(Long))
        Dim Col2 As New DataColumn("CodTipoCliente", GetType(Long))
        Dim Col3 As New DataColumn("TipoCliente", GetType(String))
        Dim Col4 As New DataColumn("DesTipoCliente", GetType(String))
        Dim Col5 As New DataColumn("Porcentaje", GetType(String))
        detPorcentajePrecio.Columns.Add(Col1)
        detPorcentajePrecio.Columns.Add(Col2)
        detPorcentajePrecio.Columns.Add(Col3)
        detPorcentajePrecio.Columns.Add(Col4)
        detPorcentajePrecio.Columns.Add(Col5)

    End Function

    Private Function MakeDataSetPorcentajePrecio()

        ' The table is attached to myDataSet2 only once, so the grid can later bind to it by name
        ' through myDataSet2.Tables.
        If Not myDataSet2.Tables.Contains("detPorcentajePrecio") Then
            myDataSet2.Tables.Add(detPorcentajePrecio)
        End If

        ' Edit mode, set by CargarLineaPorcentajePrecio: the inputs overwrite row Linea_5 - 1 in
        ' place. Both edit-state fields are then reset, so the next add appends instead.
        If EstadoDetalle5 = 2 Then
            detPorcentajePrecio.Rows(Linea_5 - 1)("CodTipoCliente") = TextBox18.Tag
            detPorcentajePrecio.Rows(Linea_5 - 1)("TipoCliente") = TextBox18.Text
            detPorcentajePrecio.Rows(Linea_5 - 1)("DesTipoCliente") = Label48.Text
            detPorcentajePrecio.Rows(Linea_5 - 1)("Porcentaje") = TxtMoneda22.Text
            Linea_5 = 0
            EstadoDetalle5 = 0
        Else
            Dim Nuevo5 As DataRow
            Dim Nuevalinea As Integer
            ' A new row's Lin is the count plus one, so Lin = 3 lands at index 2. This holds
            ' because deletion renumbers the remaining rows to 1..n.
            Nuevalinea = detPorcentajePrecio.Rows.Count + 1
            Nuevo5 = detPorcentajePrecio.NewRow
            Nuevo5("Lin") = Nuevalinea

            detPorcentajePrecio.Rows.Add(Nuevo5)
            detPorcentajePrecio.Rows(Nuevalinea - 1)("CodTipoCliente") = TextBox18.Tag
            detPorcentajePrecio.Rows(Nuevalinea - 1)("TipoCliente") = TextBox18.Text
            detPorcentajePrecio.Rows(Nuevalinea - 1)("DesTipoCliente") = Label48.Text
            detPorcentajePrecio.Rows(Nuevalinea - 1)("Porcentaje") = TxtMoneda22.Text
        End If

    End Function

    Private Function MakeDataStylePorcentajePrecio()

        ' The mapping name must equal the table name "detPorcentajePrecio", or the grid ignores
        ' this style.
        Dim Ts1 As New DataGridTableStyle
        Ts1.MappingName = "detPorcentajePrecio"
        Ts1.AlternatingBackColor = Color.LightGray

        Dim TcLin_5 As New DataGridTextBoxColumn()
        TcLin_5.MappingName = "Lin"
        TcLin_5.HeaderText = "Línea"
        ' Width 0 hides the line number while keeping it in the grid's column set.
        TcLin_5.Width = 0
        Ts1.GridColumnStyles.Add(TcLin_5)

        Dim TcDesTipoCliente As New DataGridTextBoxColumn()
        TcDesTipoCliente.MappingName = "DesTipoCliente"
        TcDesTipoCliente.HeaderText = "Tipo de Cliente"
        TcDesTipoCliente.Width = 180
        Ts1.GridColumnStyles.Add(TcDesTipoCliente)

        Dim TcPorcentaje As New DataGridTextBoxColumn()
        TcPorcentaje.MappingName = "Porcentaje"
        TcPorcentaje.HeaderText = "Porcentaje"
        TcPorcentaje.Width = 80
        Ts1.GridColumnStyles.Add(TcPorcentaje)

        Ts1.SelectionBackColor = Color.PaleGreen
        dgPorcentajePrecio.ReadOnly = True
        ' Runs on every add, so the old style is cleared before the new one is added; this keeps
        ' two styles with the same mapping name out of the collection.
        dgPorcentajePrecio.TableStyles.Clear()
        dgPorcentajePrecio.TableStyles.Add(Ts1)

    End Function

    ''' <summary>
    ''' Clears the entry fields and returns focus to the customer-type box after each add, delete or
    ''' rejected duplicate.
    ''' </summary>
    Public Sub AgregarNuevoPorcentaje()
        TextBox18.Text = ""
        TxtMoneda22.Text = ""
        Label48.Text = ""
        TextBox18.Focus()
    End Sub

    ''' <summary>
    ''' Validates the customer type and percentage, then stores the line through
    ''' MakeDataSetPorcentajePrecio (edit or append) and rebinds the grid.
    ''' </summary>
    Public Sub AgregarPorcentaje()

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

        ' Val returns 0 for text with no leading number, so "abc" is rejected here as well as "0".
        If Val(TxtMoneda22.Text) = 0 Then
            Mensaje("El porcentaje no puede ser 0", WinPopup1)
            TxtMoneda22.Focus()
            Exit Sub
        End If

        ' The duplicate check is skipped in edit mode, so an edited row can keep its own customer
        ' type. The lookup name "TIPOCLIENTE" still finds the column "TipoCliente" because
        ' DataTable column lookup falls back to a case-insensitive match.
        If EstadoDetalle5 <> 2 Then
            For i = 0 To detPorcentajePrecio.Rows.Count - 1
                If detPorcentajePrecio.Rows(i)("TIPOCLIENTE") = TextBox18.Text Then
                    Mensaje("Este tipo de Cliente ya ha sido ingresado", WinPopup1)
                    AgregarNuevoPorcentaje()
                    Exit Sub
                End If
            Next
        End If

        MakeDataSetPorcentajePrecio()
        MakeDataStylePorcentajePrecio()

        dgPorcentajePrecio.DataSource = myDataSet2.Tables("detPorcentajePrecio")

        ' Moves the grid cursor to the last row, which after an append is the new line.
        Dim i2 As Integer
        i2 = detPorcentajePrecio.Rows.Count - 1
        Dim dc As New DataGridCell(i2, 0)
        dgPorcentajePrecio.CurrentCell = dc

        AgregarNuevoPorcentaje()

    End Sub

    ''' <summary>
    ''' Linea_5 is nonzero only when a line has been picked. With no line picked, the method just
    ''' refreshes the grid and clears the inputs.
    ''' </summary>
    Private Sub EliminarPorcentajePrecio()

        If Linea_5 <> 0 Then
            Dim fMensaje As New frmMensaje
            fMensaje.lblMensaje.Text = "Desea eliminar este Porcentaje?"
            fMensaje.ShowDialog()
            If fMensaje.DialogResult = DialogResult.Yes Then
                Dim dsEng As New DataSet
                Dim Linea2 As Integer
                ' The index is taken before Linea_5 is reset, because the reset must happen
                ' whatever the delete does. If the index is out of range, the exception only
                ' produces a "select a line" message.
                Linea2 = Linea_5 - 1
                Linea_5 = 0
                Try
                    detPorcentajePrecio.Rows(Linea2).Delete()
                Catch ex As Exception
                    Mensaje("Seleccione una Linea!", WinPopup1)
                End Try

                For i2 As Integer = 0 To detPorcentajePrecio.Rows.Count - 1
                    detPorcentajePrecio.Rows(i2)("Lin") = i2 + 1
                Next


                EstadoDetalle5 = 0

            Else
                ' When the user declines, the grid selection is cleared and the row stays.
                dgPorcentajePrecio.UnSelect(dgPorcentajePrecio.CurrentRowIndex)
            End If
            fMensaje.Dispose()
        End If

        ' A non-empty table is rebound with the cursor on its last row. An empty one has its style
        ' and data source removed, so the grid shows nothing.
        If detPorcentajePrecio.Rows.Count <> 0 Then

            dgPorcentajePrecio.DataSource = myDataSet2.Tables("detPorcentajePrecio")

            Dim i2 As Integer
            i2 = detPorcentajePrecio.Rows.Count - 1
            Dim dc As New DataGridCell(i2, 0)
            dgPorcentajePrecio.CurrentCell = dc

        Else
            dgPorcentajePrecio.TableStyles.Clear()
            dgPorcentajePrecio.DataSource = Nothing
        End If

        AgregarNuevoPorcentaje()

    End Sub

    ''' <summary>
    ''' Copies row Linea_5 (1-based) into the entry fields and sets EstadoDetalle5 = 2. The next
    ''' AgregarPorcentaje therefore overwrites this row instead of appending.
    ''' </summary>
    Private Sub CargarLineaPorcentajePrecio()
        'Tipo de Cliente
        TextBox18.Tag = detPorcentajePrecio.Rows(Linea_5 - 1)("CodTipoCliente")
        TextBox18.Text = detPorcentajePrecio.Rows(Linea_5 - 1)("TipoCliente")
        Label48.Text = detPorcentajePrecio.Rows(Linea_5 - 1)("DesTipoCliente")
        'Porcentaje
        Dim dec2 As Decimal
        ' The stored text is converted to Decimal here, so a non-numeric Porcentaje value would
        ' throw at this point.
        dec2 = detPorcentajePrecio.Rows(Linea_5 - 1)("Porcentaje")
        TxtMoneda22.TextoSQL(dec2)
        TextBox18.Focus()
        EstadoDetalle5 = 2
    End Sub

    ''' <summary>
    ''' Arrow keys move focus from the date field: Up goes to TextBox4 and Down goes to TextBox7.
    ''' </summary>
    Private Sub Fecha1_KeyDown1(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Fecha1.KeyDown

        Select Case e.KeyCode

            Case Keys.Up
                TextBox4.Focus()
            Case Keys.Down
                TextBox7.Focus()

        End Select

    End Sub

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click

        ' An empty TxtMoneda3 is set to zero before anything else reads it.
        If TxtMoneda3.Text = "" Then TxtMoneda3.Text = 0

        ' If both range boxes are blank, no cards are generated; the form moves on to the panels
        ' and the product field instead.
        If TextBox5.Text.Trim.Length = 0 And _
                TextBox20.Text.Trim.Length = 0 Then

            HabilitarPaneles()
            Panel6.Visible = False
            TextBox9.Focus()
            CapturarRangos()

        Else

        If TextBox5.Text.Trim.Length = 0 Then
            Mensaje("Ingrese el Primer Número", Me.WinPopup1)
            TextBox5.Focus()
            Exit Sub
        End If

        If TextBox20.Text.Trim.Length = 0 Then
            Mensaje("Ingrese el Último Número", Me.WinPopup1)
            TextBox20.Focus()
            Exit Sub
        End If

        ' Both numbers need at least 11 characters, which also guarantees that the four-character
        ' Substring below cannot go out of range.
        If TextBox5.Text.Trim.Length < 11 Then
            Mensaje("El Primer Número debe tener al menos 11 Digitos", Me.WinPopup1)
            TextBox5.Focus()
            Exit Sub
        End If

        If TextBox20.Text.Trim.Length < 11 Then
            Mensaje("El Último Número debe tener al menos 11 Digitos", Me.WinPopup1)
            TextBox20.Focus()
            Exit Sub
        End If

        ' The lengths must match. The zero padding in GenerarTarjetas uses the first number's
        ' length for both ends, and the overlap check compares the numbers as strings.
        If Not TextBox5.Text.Trim.Length = TextBox20.Text.Trim.Length Then
            Mensaje("Los Numeros deben tener la misma Longitud", Me.WinPopup1)
            TextBox5.Focus()
            Exit Sub
        End If

        Try
            ' Keeps the last four characters of each number. For 00012345678, CuatroPrimero is
            ' "5678".
            CuatroPrimero = TextBox5.Text.Trim.Substring(TextBox5.Text.Trim.Length - 4)
            CuatroUltimo = TextBox20.Text.Trim.Substring(TextBox20.Text.Trim.Length - 4)
        Catch ex As Exception
            MsgBox(ex.ToString)
        End Try

        If Not IsNumeric(CuatroPrimero) Then
            Mensaje("Los Cuatro Últimos digitos del Primer Número no es válido", Me.WinPopup1)
            TextBox5.Focus()
            Exit Sub
        End If

        If Not IsNumeric(CuatroUltimo) Then
            Mensaje("Los Cuatro Últimos digitos del Último Número no es válido", Me.WinPopup1)
            TextBox20.Focus()
            Exit Sub
        End If

        ' Checks every character, because Val stops at the first non-digit and would otherwise
        ' accept something like "12345678901x".
        If Not TextBox5.Text.Trim.All(AddressOf Char.IsDigit) Or _
                Not TextBox20.Text.Trim.All(AddressOf Char.IsDigit) Then
            Mensaje("Los Números solo pueden contener dígitos", Me.WinPopup1)
            TextBox5.Focus()
            Exit Sub
        End If

        If Val(TextBox5.Text.Trim) > Val(TextBox20.Text.Trim) Then
            Mensaje("El Primer Número debe ser menor al Último Número", Me.WinPopup1)
            TextBox5.Focus()
            Exit Sub
        End If

        Dim Cantidad As Decimal = CDec(Val(CuatroUltimo.Trim) - Val(CuatroPrimero.Trim)) + 1
        Dim TotalRangos, TRango As Decimal
        Dim i As Long

        'VALIDA QUE EL RANGO INGRESADO NO EXISTA YA!!
        TotalRangos = 0
        For i = 0 To detTarjeta.Rows.Count - 1
            ' Rejects the new range if it overlaps an existing range of the same product
            ' (TextBox9.Tag). There are three cases: the start falls inside an existing range, the
            ' end falls inside it, or the new range encloses it. For example,
            ' 00000000020..00000000030 against an existing 00000000025..00000000040 is caught by
            ' the end case. The comparison is a string comparison, which gives numeric order for
            ' digit strings of equal length. It applies only when EstadoDetalle8 = 1.
            If ((TextBox5.Text.Trim >= detTarjeta.Rows(i)("DesdeCodigo") And _
                    TextBox5.Text.Trim <= detTarjeta.Rows(i)("HastaCodigo")) Or _
                    (TextBox20.Text.Trim >= detTarjeta.Rows(i)("DesdeCodigo") And _
                    TextBox20.Text.Trim <= detTarjeta.Rows(i)("HastaCodigo")) Or _
                    (TextBox5.Text.Trim <= detTarjeta.Rows(i)("DesdeCodigo") And _
                    TextBox20.Text.Trim >= detTarjeta.Rows(i)("HastaCodigo"))) And _
                    EstadoDetalle8 = 1 And _
                    detTarjeta.Rows(i)("CodProducto") = TextBox9.Tag Then

                Mensaje("El Rango ingresado no es válido...", Me.WinPopup1)
                TextBox5.Focus()
                Exit Sub
            End If
        Next
        'SACA TOTAL DE RANGOS INGRESADOS
        For i = 0 To detTarjeta.Rows.Count - 1
            ' Adds up the Cantidad of every range already entered for the selected product.
            If detTarjeta.Rows(i)("CodProducto") = TextBox9.Tag Then
                TotalRangos += detTarjeta.Rows(i)("Cantidad")
            End If
        Next

        If IsDBNull(TotalRangos) Then
            TotalRangos = 0
        End If

        ' Counts the range inclusively. For example, 100 cards already entered plus
        ' 00000000001..00000000050 gives 100 + (50 - 1) + 1 = 150.
        TRango = TotalRangos + CDec(Val(TextBox20.Text.Trim) - Val(TextBox5.Text.Trim)) + 1

        'VALIDA QUE EL RANGO CORRESPONDA A LA CANTIDAD INGRESADA EN EL 1ER PASO.
        If (TotalRangos + CDec((Val(TextBox20.Text.Trim) - Val(TextBox5.Text.Trim))) + 1) > CantidadAux And EstadoDetalle8 = 1 Then
            Mensaje("El rango no corresponde a la cantidad ingresada...Verifique!!!", Me.WinPopup1)
            TextBox5.Text = ""
            TextBox20.Text = ""
            TextBox5.Focus()
            Exit Sub
        End If

        'VALIDA QUE NO EXISTA EL NUMERO DE TPY EN LA BD...
        If funcion.Validar_Tabla("CODTPY", "TPY", "NUMTPY BETWEEN " + (TextBox5.Text.Trim) + " AND " + (TextBox20.Text.Trim) + " AND CODPRODUCTO = " & TextBox9.Tag & "---", "", EmpCodigo) > 0 Then
            Mensaje("El Rango de Tpy ingresado ya fue Generado...", Me.WinPopup1)
            TextBox5.Focus()
            Exit Sub
        End If

        ' On success, the range boxes are cleared for the next range. On failure, GenerarTarjetas
        ' has already shown the exception text, and a general error message follows.
        If GenerarTarjetas() = True Then
            MsgBox("Generación de Códigos de Tarjetas Finalizada Exitosamente....", MsgBoxStyle.Information, "Tarjetas")
            TextBox5.Text = ""
            TextBox20.Text = ""
            TextBox5.Focus()
            Exit Sub
        Else
            MsgBox("Ha ocurrido un error durante la generación...", MsgBoxStyle.Exclamation, "Tarjetas")
        End If

        End If

    End Sub

    ''' <summary>
    ''' Writes the validated range into detTarjeta, either over row Linea_8 (EstadoDetalle8 = 2) or
    ''' as a new row. It then rebinds and restyles dgTarjeta. Any exception is shown and yields
    ''' False.
    ''' </summary>
    Private Function GenerarTarjetas() As Boolean

        Try

            ' An empty detTarjeta is rebuilt by MakeTableTarjeta before any row is written.
            If detTarjeta.Rows.Count = 0 Then
                MakeTableTarjeta()
            End If

            Dim Cantidad As Decimal = CDec(Val(CuatroUltimo.Trim) - Val(CuatroPrimero.Trim)) + 1

            Dim ceros As String = ""
            Dim ceros2 As String = ""
            Dim longitud, i As Integer
            Dim longitud2, i2 As Long
            ' Val drops leading zeros, and the padding below puts them back. For example,
            ' "00012345678" becomes 12345678, and 3 zeros restore the 11-character code.
            Dim CodigoDesde As Long = Val(TextBox5.Text.Trim)
            Dim CodigoHasta As Long = Val(TextBox20.Text.Trim)

            If EstadoDetalle8 = 2 Then

                'GENERACION DE CODIGOS DESDE...

                ceros = ""
                'VALIDACION DE CEROS CUANDO TIENE LOS CEROS
                If Not CStr(CodigoDesde).Trim.Length = TextBox5.Text.Trim.Length Then
                    longitud = TextBox5.Text.Trim.Length - CStr(CodigoDesde).Trim.Length
                    For i2 = 1 To longitud
                        ceros = ceros + "0"
                    Next
                End If
                ceros = ceros.Trim + CStr(CodigoDesde).Trim

                ' In edit mode, CodProducto is taken from TextBox5.Tag, while a new row takes it
                ' from TextBox9.Tag.
                detTarjeta.Rows(Linea_8 - 1)("CodProducto") = TextBox5.Tag
                detTarjeta.Rows(Linea_8 - 1)("NumTpy") = TextBox5.Text
                detTarjeta.Rows(Linea_8 - 1)("Cantidad") = CDec(Val(TextBox20.Text.Trim) - Val(TextBox5.Text.Trim)) + 1
                detTarjeta.Rows(Linea_8 - 1)("CantidadTotal") = CantidadAux
                detTarjeta.Rows(Linea_8 - 1)("DesdeCodigo") = ceros.Trim

                'GENERACION DE CODIGOS HASTA...

                ceros = ""
                'VALIDACION DE CEROS CUANDO TIENE LOS CEROS
                If Not CStr(CodigoHasta).Trim.Length = TextBox5.Text.Trim.Length Then
                    longitud = TextBox5.Text.Trim.Length - CStr(CodigoHasta).Trim.Length
                    For i2 = 1 To longitud
                        ceros = ceros + "0"
                    Next
                End If
                ceros = ceros.Trim + CStr(CodigoHasta).Trim

                detTarjeta.Rows(Linea_8 - 1)("HastaCodigo") = ceros.Trim
                detTarjeta.Rows(Linea_8 - 1)("CuatroPrimero") = TextBox5.Text.Trim
                detTarjeta.Rows(Linea_8 - 1)("CuatroUltimo") = TextBox20.Text.Trim


                detTarjeta.Rows(Linea_8 - 1)("Anteriores") = 1
                detTarjeta.Rows(Linea_8 - 1)("Despues") = 1

                ' After an edit, the row pointer is reset and the mode returns to 1, so the next
                ' range is appended and goes through the overlap and quantity checks again.
                Linea_8 = 0
                EstadoDetalle8 = 1

            Else

                Dim nueva As Integer
                ' The new row's Lin is count + 1. The row is added first and then filled through
                ' index nueva - 1, which is the position it was just added at.
                nueva = detTarjeta.Rows.Count + 1

                'GENERACION DE CODIGOS DESDE...

                ceros = ""
                Dim Nuevo9 As DataRow
                Nuevo9 = detTarjeta.NewRow
                Nuevo9("Lin") = nueva

                detTarjeta.Rows.Add(Nuevo9)

                detTarjeta.Rows(nueva - 1)("CodProducto") = TextBox9.Tag

                'VALIDACION DE CEROS CUANDO TIENE LOS CEROS
                If Not CStr(CodigoDesde).Trim.Length = TextBox5.Text.Trim.Length Then
                    longitud = TextBox5.Text.Trim.Length - CStr(CodigoDesde).Trim.Length
                    For i2 = 1 To longitud
                        ceros = ceros + "0"
                    Next
                End If
                ceros = ceros.Trim + CStr(CodigoDesde).Trim

                detTarjeta.Rows(nueva - 1)("NumTpy") = TextBox5.Text.Trim
                ' Stores the inclusive size of the range. For example, 00000000010..00000000019
                ' gives 19 - 10 + 1 = 10.
                detTarjeta.Rows(nueva - 1)("Cantidad") = CDec(Val(TextBox20.Text.Trim) - Val(TextBox5.Text.Trim)) + 1
                detTarjeta.Rows(nueva - 1)("CantidadTotal") = CantidadAux
                detTarjeta.Rows(nueva - 1)("DesdeCodigo") = ceros.Trim

                'GENERACION DE CODIGOS HASTA...

                ceros = ""
                'VALIDACION DE CEROS CUANDO TIENE LOS CEROS
                If Not CStr(CodigoHasta).Trim.Length = TextBox5.Text.Trim.Length Then
                    longitud = TextBox5.Text.Trim.Length - CStr(CodigoHasta).Trim.Length
                    For i2 = 1 To longitud
                        ceros = ceros + "0"
                    Next
                End If
                ceros = ceros.Trim + CStr(CodigoHasta).Trim

                detTarjeta.Rows(nueva - 1)("HastaCodigo") = ceros.Trim
                detTarjeta.Rows(nueva - 1)("CuatroPrimero") = TextBox5.Text.Trim
                detTarjeta.Rows(nueva - 1)("CuatroUltimo") = TextBox20.Text.Trim


                detTarjeta.Rows(nueva - 1)("Anteriores") = 1
                detTarjeta.Rows(nueva - 1)("Despues") = 1
            End If

            ' Binds to the table directly rather than through a DataSet; MakeStyleTarjeta's style
            ' then takes effect only if the table is named "Tarjeta".
            dgTarjeta.DataSource = (detTarjeta)
            MakeStyleTarjeta()

            Dim i3 As Integer
            i3 = detTarjeta.Rows.Count - 1
            ' Puts the grid cursor on the last row.
            Dim dc As New DataGridCell(i3, 0)
            dgTarjeta.CurrentCell = dc

            GenerarTarjetas = True

        Catch ex As Exception
            MsgBox(ex.ToString)
            GenerarTarjetas = False
        End Try

        ' Returns the value assigned to the function name inside the Try or the Catch.
        Return GenerarTarjetas

    End Function

    ''' <summary>
    ''' Replaces detDsn with an empty table named "detEsn" that has a 1-based Lin, product code,
    ''' description, ESN and Cantidad stored as text.
    ''' </summary>
    Private Function MakeTableDsn()

        detDsn = New DataTable("detEsn")
        Dim Col1 As New DataColumn("Lin", GetType(Long))
        Dim Col2 As New DataColumn("CodProducto", GetType(String))
        Dim Col3 As New DataColumn("Descripcion", GetType(String))
        Dim Col4 As New DataColumn("ESN", GetType(String))
        Dim Col5 As New DataColumn("Cantidad", GetType(String))
        detDsn.Columns.Add(Col1)
        detDsn.Columns.Add(Col2)
        detDsn.Columns.Add(Col3)
        detDsn.Columns.Add(Col4)
        detDsn.Columns.Add(Col5)

    End Function

    ''' <summary>
    ''' Replaces detSimcard with an empty table named "SimCard" that has a 1-based Lin, product
    ''' code, description, SIM card number and Cantidad stored as text.
    ''' </summary>
    Private Function MakeTableSimcard()

        detSimcard = New DataTable("SimCard")
        Dim Col1 As New DataColumn("Lin", GetType(Long))
        Dim Col2 As New DataColumn("CodProducto", GetType(String))
        Dim Col3 As New DataColumn("Descripcion", GetType(String))
        Dim Col4 As New DataColumn("NUMSIMCARD", GetType(String))
        Dim Col5 As New DataColumn("Cantidad", GetType(String))
        detSimcard.Columns.Add(Col1)
        detSimcard.Columns.Add(Col2)
        detSimcard.Columns.Add(Col3)
        detSimcard.Columns.Add(Col4)
        detSimcard.Columns.Add(Col5)

    End Function

    ''' <summary>
    ''' Builds the grid style for card ranges. Sorting is turned off, so the display order stays the
    ''' row order that Lin and the index-based edits rely on.
    ''' </summary>
    Private Function MakeStyleTarjeta()

        Dim Ts9 As New DataGridTableStyle
        Ts9.MappingName = "Tarjeta"
        Ts9.AlternatingBackColor = Color.LightGray
        Ts9.AllowSorting = False

        Dim TcLin_9 As New DataGridTextBoxColumn()
        TcLin_9.MappingName = "Lin"
        TcLin_9.HeaderText = "Línea"
        TcLin_9.Width = 50
        Ts9.GridColumnStyles.Add(TcLin_9)

        Dim TcCodProducto_9 As New DataGridTextBoxColumn()
        TcCodProducto_9.MappingName = "CodProducto"
        TcCodProducto_9.HeaderText = "CodProducto"
        ' Width 0 hides the product code and description. They stay in the style but are not
        ' shown.
        TcCodProducto_9.Width = 0
        Ts9.GridColumnStyles.Add(TcCodProducto_9)

        Dim TcDescripcion_9 As New DataGridTextBoxColumn()
        TcDescripcion_9.MappingName = "Descripcion"
        TcDescripcion_9.HeaderText = "Descripcion"
        TcDescripcion_9.Width = 0
        Ts9.GridColumnStyles.Add(TcDescripcion_9)

        Dim TcDesdeCodigo_9 As New DataGridTextBoxColumn()
        TcDesdeCodigo_9.MappingName = "DesdeCodigo"
        TcDesdeCodigo_9.HeaderText = "Desde"
        TcDesdeCodigo_9.Width = 85
        Ts9.GridColumnStyles.Add(TcDesdeCodigo_9)

        Dim TcHastaCodigo_9 As New DataGridTextBoxColumn()
        TcHastaCodigo_9.MappingName = "HastaCodigo"
        TcHastaCodigo_9.HeaderText = "Hasta"
        TcHastaCodigo_9.Width = 85
        Ts9.GridColumnStyles.Add(TcHastaCodigo_9)

        Dim TcCantidad_9 As New DataGridTextBoxColumn()
        TcCantidad_9.MappingName = "Cantidad"
        TcCantidad_9.HeaderText = "Cantidad"
        TcCantidad_9.Width = 62
        Ts9.GridColumnStyles.Add(TcCantidad_9)

        Dim TcCantidadTotal_9 As New DataGridTextBoxColumn()
        TcCantidadTotal_9.MappingName = "CantidadTotal"
        TcCantidadTotal_9.HeaderText = "Cantidad Total"
        TcCantidadTotal_9.Width = 80
        Ts9.GridColumnStyles.Add(TcCantidadTotal_9)

        Ts9.SelectionBackColor = Color.PaleGreen
        dgTarjeta.ReadOnly = True
        ' The old style is cleared first, because this method runs after every generated range.
        dgTarjeta.TableStyles.Clear()
        dgTarjeta.TableStyles.Add(Ts9)

    End Function

End Class
End Namespace

' Filters products by ranges of barcode, line, rubro, category, subcategory and branch, plus a
' list type and a priority. It asks for recalculated prices from two sources, fills one detail
' table and grid per source, and then compares the product codes in the two tables. The arrow-key
' handlers chain the filter boxes together. Each "desde" box's Validated handler looks up its
' description and copies its value into the matching "hasta" box. ArmarCondicion must run before
' either price load, because both loads read the shared condicion string. Each result row is
' staged in TextBox17–23 and in the fields CodigoBarra, PrecioActual, NuevoPrecio and
' PrecioRedondeo, then copied into a table row by MakeDataSetPrecio or MakeDataSetPrecioCompany.
Namespace Stock
Partial Public Class ActualizarPrecioVentaNuevo
    Inherits Form


    ''' <summary>
    ''' Up and Down move focus along a fixed chain of filter boxes. Setting e.Handled stops the
    ''' TextBox from also processing the key. Any other key falls through unchanged.
    ''' </summary>
    Private Sub TextBox6_KeyDown(sender As Object, e As KeyEventArgs) Handles TextBox6.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox5.Focus()
                e.Handled = True
            Case Keys.Down
                TextBox7.Focus()
                e.Handled = True
        End Select
    End Sub

    Private Sub TextBox7_KeyDown(sender As Object, e As KeyEventArgs) Handles TextBox7.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox6.Focus()
                e.Handled = True
            Case Keys.Down
                TextBox8.Focus()
                e.Handled = True
        End Select
    End Sub

    ''' <summary>
    ''' Down from TextBox8 jumps to TextBox15, not TextBox9. TextBox9's Up also returns to
    ''' TextBox15, so the list-type box sits between the category block and the branch block in the
    ''' chain.
    ''' </summary>
    Private Sub TextBox8_KeyDown(sender As Object, e As KeyEventArgs) Handles TextBox8.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox7.Focus()
                e.Handled = True
            Case Keys.Down
                TextBox15.Focus()
                e.Handled = True
        End Select
    End Sub

    Private Sub TextBox9_KeyDown(sender As Object, e As KeyEventArgs) Handles TextBox9.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox15.Focus()
                e.Handled = True
            Case Keys.Down
                TextBox10.Focus()
                e.Handled = True
        End Select
    End Sub

    ''' <summary>
    ''' Down from the last branch box wraps to TextBox1, the first barcode box, which closes the
    ''' navigation loop.
    ''' </summary>
    Private Sub TextBox10_KeyDown(sender As Object, e As KeyEventArgs) Handles TextBox10.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox9.Focus()
                e.Handled = True
            Case Keys.Down
                TextBox1.Focus()
                e.Handled = True
        End Select
    End Sub

    ''' <summary>
    ''' Runs when focus leaves the barcode "desde" box. Funcion.descripcion_rango receives the box,
    ''' its label, and the column, table and description-column names, and Mensaje shows whatever
    ''' string it returns. The value is then copied into "hasta", so entering 100 yields the range
    ''' 100–100 until the user edits TextBox2. Label4 is cleared because it still describes the old
    ''' "hasta" value until TextBox2's own Validated runs.
    ''' </summary>
    Private Sub TextBox1_Validated(sender As Object, e As EventArgs) Handles TextBox1.Validated
        Mensaje(Funcion.descripcion_rango(TextBox1, Label2, "CODIGOBARRA", "PRODUCTOS", "DESPRODUCTO", EmpCodigo))
        TextBox2.Text = TextBox1.Text
        Label4.Text = ""
    End Sub

    ''' <summary>
    ''' Only looks up the "hasta" description and never writes back to TextBox1, so the upper bound
    ''' can be widened on its own.
    ''' </summary>
    Private Sub TextBox2_Validated(sender As Object, e As EventArgs) Handles TextBox2.Validated
        Mensaje(Funcion.descripcion_rango(TextBox2, Label4, "CODIGOBARRA", "PRODUCTOS", "DESPRODUCTO", EmpCodigo))
    End Sub

    ''' <summary>
    ''' Same desde-to-hasta pattern as the barcode pair, applied to rubro against the RUBRO table.
    ''' </summary>
    Private Sub TextBox3_Validated(sender As Object, e As EventArgs) Handles TextBox3.Validated
        Mensaje(Funcion.descripcion_rango(TextBox3, Label6, "NUMRUBRO", "RUBRO", "DESRUBRO", EmpCodigo))
        TextBox4.Text = TextBox3.Text
        Label8.Text = ""
    End Sub

    Private Sub TextBox4_Validated(sender As Object, e As EventArgs) Handles TextBox4.Validated
        Mensaje(Funcion.descripcion_rango(TextBox4, Label8, "NUMRUBRO", "RUBRO", "DESRUBRO", EmpCodigo))
    End Sub

    ''' <summary>
    ''' Same pattern for category. Copying into TextBox6 also means a later Validaciones check
    ''' compares equal values and passes.
    ''' </summary>
    Private Sub TextBox5_Validated(sender As Object, e As EventArgs) Handles TextBox5.Validated
        Mensaje(Funcion.descripcion_rango(TextBox5, Label10, "NUMCATEGORIA", "CATEGORIAPRODUCTO", "DESCATEGORIA", EmpCodigo))
        TextBox6.Text = TextBox5.Text
        Label12.Text = ""
    End Sub

    Private Sub TextBox6_Validated(sender As Object, e As EventArgs) Handles TextBox6.Validated
        Mensaje(Funcion.descripcion_rango(TextBox6, Label12, "NUMCATEGORIA", "CATEGORIAPRODUCTO", "DESCATEGORIA", EmpCodigo))
    End Sub

    ''' <summary>
    ''' Same pattern for subcategory against SUBCATEGORIAPRODUCTO.
    ''' </summary>
    Private Sub TextBox7_Validated(sender As Object, e As EventArgs) Handles TextBox7.Validated
        Mensaje(Funcion.descripcion_rango(TextBox7, Label14, "NUMSUBCATEGORIA", "SUBCATEGORIAPRODUCTO", "DESSUBCATEGORIA", EmpCodigo))
        TextBox8.Text = TextBox7.Text
        Label16.Text = ""
    End Sub

    Private Sub TextBox8_Validated(sender As Object, e As EventArgs) Handles TextBox8.Validated
        Mensaje(Funcion.descripcion_rango(TextBox8, Label16, "NUMSUBCATEGORIA", "SUBCATEGORIAPRODUCTO", "DESSUBCATEGORIA", EmpCodigo))
    End Sub

    ''' <summary>
    ''' Same pattern for branch. Validaciones has no range check for this pair, so TextBox10 is
    ''' taken as typed.
    ''' </summary>
    Private Sub TextBox9_Validated(sender As Object, e As EventArgs) Handles TextBox9.Validated
        Mensaje(Funcion.descripcion_rango(TextBox9, Label18, "NUMSUCURSAL", "SUCURSAL", "DESSUCURSAL", EmpCodigo))
        TextBox10.Text = TextBox9.Text
        Label20.Text = ""
    End Sub

    Private Sub TextBox10_Validated(sender As Object, e As EventArgs) Handles TextBox10.Validated
        Mensaje(Funcion.descripcion_rango(TextBox10, Label20, "NUMSUCURSAL", "SUCURSAL", "DESSUCURSAL", EmpCodigo))
    End Sub

    ''' <summary>
    ''' Returns False at the first failing check, after showing a message and moving focus to the
    ''' offending box. Returns True only when all checks pass. A range is checked only when both of
    ''' its bounds are filled.
    ''' </summary>
    Function Validaciones() As Boolean
        If TextBox1.Text.Length <> 0 And TextBox2.Text.Length <> 0 Then
            ' The comparison is between strings, so order is character by character rather than
            ' numeric: "10" is less than "9".
            If TextBox2.Text < TextBox1.Text Then
                Mensaje("El Hasta no puede ser menor al desde. Favor Verifique....")
                TextBox2.Focus()
                Return False
            End If
        End If

        ' For the line range the focus goes back to the "desde" box (TextBox11), while the other
        ' ranges focus their "hasta" box.
        If TextBox11.Text.Length <> 0 And TextBox12.Text.Length <> 0 Then
            If TextBox12.Text < TextBox11.Text Then
                Mensaje("El Hasta no puede ser menor al desde. Favor Verifique....")
                TextBox11.Focus()
                Return False
            End If
        End If

        If TextBox3.Text.Length <> 0 And TextBox4.Text.Length <> 0 Then
            If TextBox4.Text < TextBox3.Text Then
                Mensaje("El Hasta no puede ser menor al desde. Favor Verifique....")
                TextBox4.Focus()
                Return False
            End If
        End If

        If TextBox5.Text.Length <> 0 And TextBox6.Text.Length <> 0 Then
            If TextBox6.Text < TextBox5.Text Then
                Mensaje("El Hasta no puede ser menor al desde. Favor Verifique....")
                TextBox6.Focus()
                Return False
            End If
        End If

        If TextBox7.Text.Length <> 0 And TextBox8.Text.Length <> 0 Then
            If TextBox8.Text < TextBox7.Text Then
                Mensaje("El Hasta no puede ser menor al desde. Favor Verifique....")
                TextBox8.Focus()
                Return False
            End If
        End If

        ' List type and priority are required. ArmarCondicion turns them into equality filters.
        If TextBox15.Text.Length = 0 Then
            Mensaje("Ingrese el Tipo Cliente..!!")
            TextBox15.Focus()
            Return False
        End If

        If TextBox21.Text.Length = 0 Then
            Mensaje("Ingrese la prioridad..!!")
            TextBox21.Focus()
            Return False
        End If

        ' IsNumeric is tested first so that CDec never receives non-numeric text. "0" or "-5"
        ' passes IsNumeric but fails the strictly-positive check, and the box is cleared in either
        ' case.
        If Not IsNumeric(TxtMoneda1.Text) Then
            Mensaje("Ingrese el Porcentaje")
            TxtMoneda1.Clear()
            TxtMoneda1.Focus()
            Return False
        ElseIf Not (CDec(TxtMoneda1.Text) > 0) Then
            Mensaje("Ingrese el Porcentaje")
            TxtMoneda1.Clear()
            TxtMoneda1.Focus()
            Return False
        End If
        Return True
    End Function

    ''' <summary>
    ''' Doubles each single quote so the value stays inside a quoted SQL literal: O'Neil becomes
    ''' O''Neil.
    ''' </summary>
    Private Shared Function EscaparSql(ByVal valor As String) As String
        Return valor.Replace("'", "''")
    End Function

    ''' <summary>
    ''' Rebuilds condicion from scratch on each call. For every range: both bounds filled gives
    ''' &gt;= and &lt;=, only "desde" gives &gt;=, only "hasta" gives &lt;=, and neither adds
    ''' nothing. Every clause starts with AND and quotes its value as a string. The finished string
    ''' is passed unchanged to both sentMantenimientoPrecio calls.
    ''' </summary>
    Private Sub ArmarCondicion()
        condicion = ""

        ' Example: TextBox9 = "1" and TextBox10 = "3" append "AND S.NUMSUCURSAL >= '1' AND
        ' S.NUMSUCURSAL <= '3' ".
        If TextBox9.Text.Length <> 0 And TextBox10.Text.Length <> 0 Then condicion += "AND S.NUMSUCURSAL >= '" & EscaparSql(TextBox9.Text) & "' AND S.NUMSUCURSAL <= '" & EscaparSql(TextBox10.Text) & "' "
        If TextBox9.Text.Length <> 0 And TextBox10.Text.Length = 0 Then condicion += "AND S.NUMSUCURSAL >= '" & EscaparSql(TextBox9.Text) & "'"
        If TextBox9.Text.Length = 0 And TextBox10.Text.Length <> 0 Then condicion += "AND S.NUMSUCURSAL <= '" & EscaparSql(TextBox10.Text) & "' "

        ' The stored barcode is wrapped in RTRIM so trailing blanks in the column do not change
        ' how it compares with the typed bounds.
        If TextBox1.Text.Length <> 0 And TextBox2.Text.Length <> 0 Then condicion += "AND RTRIM(P.CODIGOBARRA) >= '" & EscaparSql(TextBox1.Text) & "' AND RTRIM(P.CODIGOBARRA) <= '" & EscaparSql(TextBox2.Text) & "' "
        If TextBox1.Text.Length <> 0 And TextBox2.Text.Length = 0 Then condicion += "AND RTRIM(P.CODIGOBARRA) >= '" & EscaparSql(TextBox1.Text) & "' "
        If TextBox1.Text.Length = 0 And TextBox2.Text.Length <> 0 Then condicion += "AND RTRIM(P.CODIGOBARRA) <= '" & EscaparSql(TextBox2.Text) & "' "

        If TextBox11.Text.Length <> 0 And TextBox12.Text.Length <> 0 Then condicion += "AND L.NUMLINEA >= '" & EscaparSql(TextBox11.Text) & "' AND L.NUMLINEA <= '" & EscaparSql(TextBox12.Text) & "' "
        If TextBox11.Text.Length <> 0 And TextBox12.Text.Length = 0 Then condicion += "AND L.NUMLINEA >= '" & EscaparSql(TextBox11.Text) & "'"
        If TextBox11.Text.Length = 0 And TextBox12.Text.Length <> 0 Then condicion += "AND L.NUMLINEA <= '" & EscaparSql(TextBox12.Text) & "' "

        If TextBox3.Text.Length <> 0 And TextBox4.Text.Length <> 0 Then condicion += "AND R.NUMRUBRO  >= '" & EscaparSql(TextBox3.Text) & "' AND R.NUMRUBRO <= '" & EscaparSql(TextBox4.Text) & "' "
        If TextBox3.Text.Length <> 0 And TextBox4.Text.Length = 0 Then condicion += "AND R.NUMRUBRO  >= '" & EscaparSql(TextBox3.Text) & "'"
        If TextBox3.Text.Length = 0 And TextBox4.Text.Length <> 0 Then condicion += "AND R.NUMRUBRO  <= '" & EscaparSql(TextBox4.Text) & "' "

        If TextBox5.Text.Length <> 0 And TextBox6.Text.Length <> 0 Then condicion += "AND C.NUMCATEGORIA  >= '" & EscaparSql(TextBox5.Text) & "' AND C.NUMCATEGORIA  <= '" & EscaparSql(TextBox6.Text) & "' "
        If TextBox5.Text.Length <> 0 And TextBox6.Text.Length = 0 Then condicion += "AND C.NUMCATEGORIA  >= '" & EscaparSql(TextBox5.Text) & "'"
        If TextBox5.Text.Length = 0 And TextBox6.Text.Length <> 0 Then condicion += "AND C.NUMCATEGORIA  <= '" & EscaparSql(TextBox6.Text) & "' "

        If TextBox7.Text.Length <> 0 And TextBox8.Text.Length <> 0 Then condicion += "AND SC.NUMSUBCATEGORIA  >= '" & EscaparSql(TextBox7.Text) & "' AND SC.NUMSUBCATEGORIA <= '" & EscaparSql(TextBox8.Text) & "' "
        If TextBox7.Text.Length <> 0 And TextBox8.Text.Length = 0 Then condicion += "AND SC.NUMSUBCATEGORIA  >= '" & EscaparSql(TextBox7.Text) & "'"
        If TextBox7.Text.Length = 0 And TextBox8.Text.Length <> 0 Then condicion += "AND SC.NUMSUBCATEGORIA  <= '" & EscaparSql(TextBox8.Text) & "' "

        ' List type and priority are single values matched with =, not ranges.
        If TextBox15.Text.Length <> 0 Then condicion += "AND TL.NUMLISTA = '" & EscaparSql(TextBox15.Text) & "'"
        If TextBox21.Text.Length <> 0 Then condicion += "AND PP.NUMPRIORIDAD = '" & EscaparSql(TextBox21.Text) & "'"
    End Sub

    ''' <summary>
    ''' Loads the recalculated prices from the default source into detPrecio. TipoSel is 0 for
    ''' FlatRadioButton1 and 1 for FlatRadioButton2. If neither is checked it keeps the Integer
    ''' default of 0.
    ''' </summary>
    Private Sub ActualizarPrecioNuevo()
        Dim ds As DataTable
        Dim total As Integer
        Dim TipoSel As Integer

        detPrecio.Rows.Clear()
        If FlatRadioButton1.Checked = True Then
            TipoSel = 0
        ElseIf FlatRadioButton2.Checked = True Then
            TipoSel = 1
        End If

        ' The percentage is read from TxtMoneda1.TxtMonedaBase, and condicion must already be
        ' built. The returned rows are expected to have the column names read in the loop below.
        ds = sentMantenimientoPrecio.ActualizarPrecioNuevo(UsuCodigo, EmpCodigo, TipoSel, TxtMoneda1.TxtMonedaBase, condicion, CANDECIMALESIMPORTE)
        total = ds.Rows.Count

        Call LimpiarDetalle()
        Try
            If ds.Rows.Count > 0 Then

                ' The Tag holds the count as a string here, while the empty branch stores the
                ' Integer 0.
                Label36.Text = "TOTAL PRODUCTOS COLOR: " & total.ToString
                Label36.Tag = total.ToString

                ' Each row is staged into the detail boxes and fields, copied into detPrecio, and
                ' then cleared, so every table row is built from one staging pass.
                For j As Integer = 0 To ds.Rows.Count - 1
                    TextBox17.Tag = ds.Rows(j)("CODPRODUCTO")
                    CodigoBarra = ds.Rows(j)("CODIGO")
                    TextBox17.Text = ds.Rows(j)("PRODUCTO")

                    TextBox18.Tag = ds.Rows(j)("CODCATEGORIA")
                    TextBox18.Text = ds.Rows(j)("CATEGORIA")

                    TextBox19.Tag = ds.Rows(j)("CODSUBCATEGORIA")
                    TextBox19.Text = ds.Rows(j)("SUBCATEGORIA")

                    TextBox22.Tag = ds.Rows(j)("CODLINEA")
                    TextBox22.Text = ds.Rows(j)("LINEA")

                    TextBox23.Tag = ds.Rows(j)("CODRUBRO")
                    TextBox23.Text = ds.Rows(j)("RUBRO")

                    PrecioActual = ds.Rows(j)("PRECIOACTUAL")
                    NuevoPrecio = ds.Rows(j)("NUEVOPRECIO")
                    ' PrecioRedondeo is the result of Funcion.AjustesinDecimal on NUEVOPRECIO with
                    ' argument 0. LimpiarDetalle does not reset it, but it is reassigned here
                    ' before each row is built.
                    PrecioRedondeo = Funcion.AjustesinDecimal(CDec(ds.Rows(j)("NUEVOPRECIO")), 0)

                    ' The order matters. Calling LimpiarDetalle before MakeDataSetPrecio would
                    ' store zeros and blanks in the row.
                    Call MakeDataSetPrecio()
                    Call LimpiarDetalle()
                Next
            Else
                Label36.Text = ""
                Label36.Tag = 0
            End If

        Finally
            ' The Finally block runs even if reading a row throws, so the grid still binds to
            ' whatever rows were added. With rows present the last row is selected; with none, the
            ' styles are cleared and the grid is unbound.
            Call MakeDataStylePrecio()
            dgDetalle.DataSource = detPrecio

            If detPrecio.Rows.Count <> 0 Then
                Dim rw As Integer = detPrecio.Rows.Count - 1
                dgDetalle.CurrentCell = (New DataGridCell(rw, 0))
            Else
                dgDetalle.TableStyles.Clear()
                dgDetalle.DataSource = Nothing
            End If

        End Try

    End Sub

    ''' <summary>
    ''' Mirrors ActualizarPrecioNuevo for the second source. It passes CONEXION_2 as an extra
    ''' argument and fills detPrecioCompany, dgDetalleCompany and Label37. It shares the same
    ''' staging boxes and fields, so the two loads must not run at the same time.
    ''' </summary>
    Private Sub ActualizarPrecioNuevoCompany()
        Dim ds As DataTable
        Dim total As Integer
        Dim TipoSel As Integer

        detPrecioCompany.Rows.Clear()
        If FlatRadioButton1.Checked = True Then
            TipoSel = 0
        ElseIf FlatRadioButton2.Checked = True Then
            TipoSel = 1
        End If

        ds = sentMantenimientoPrecio.ActualizarPrecioNuevoCompany(UsuCodigo, EmpCodigo, TipoSel, TxtMoneda1.TxtMonedaBase, condicion, CANDECIMALESIMPORTE, CONEXION_2)
        total = ds.Rows.Count

        Call LimpiarDetalle()
        Try
            If ds.Rows.Count > 0 Then

                ' The Tag stores the row count as text, matching the first load.
                Label37.Text = "TOTAL PRODUCTOS COMPANY: " & total.ToString
                Label37.Tag = total.ToString

                For j As Integer = 0 To ds.Rows.Count - 1
                    TextBox17.Tag = ds.Rows(j)("CODPRODUCTO")
                    CodigoBarra = ds.Rows(j)("CODIGO")
                    TextBox17.Text = ds.Rows(j)("PRODUCTO")

                    TextBox18.Tag = ds.Rows(j)("CODCATEGORIA")
                    TextBox18.Text = ds.Rows(j)("CATEGORIA")

                    TextBox19.Tag = ds.Rows(j)("CODSUBCATEGORIA")
                    TextBox19.Text = ds.Rows(j)("SUBCATEGORIA")

                    TextBox22.Tag = ds.Rows(j)("CODLINEA")
                    TextBox22.Text = ds.Rows(j)("LINEA")

                    TextBox23.Tag = ds.Rows(j)("CODRUBRO")
                    TextBox23.Text = ds.Rows(j)("RUBRO")

                    PrecioActual = ds.Rows(j)("PRECIOACTUAL")
                    NuevoPrecio = ds.Rows(j)("NUEVOPRECIO")
                    PrecioRedondeo = Funcion.AjustesinDecimal(CDec(ds.Rows(j)("NUEVOPRECIO")), 0)

                    ' The same staging order as the first load: build the row first, then clear.
                    Call MakeDataSetPrecioCompany()
                    Call LimpiarDetalle()
                Next
            Else
                Label37.Text = ""
                Label37.Tag = 0
            End If

        Finally
            ' Binds the second grid even after an error in the loop. An empty result unbinds it
            ' and clears its styles.
            Call MakeDataStylePrecioCompany()
            dgDetalleCompany.DataSource = detPrecioCompany

            If detPrecioCompany.Rows.Count <> 0 Then
                Dim rw As Integer = detPrecioCompany.Rows.Count - 1
                dgDetalleCompany.CurrentCell = (New DataGridCell(rw, 0))
            Else
                dgDetalleCompany.TableStyles.Clear()
                dgDetalleCompany.DataSource = Nothing
            End If

        End Try

    End Sub

    ''' <summary>
    ''' Reports codes present on only one side, but only when each side has at least one such code.
    ''' For each detPrecio code, CC counts the company rows scanned before a match. CC equals the
    ''' company row count only when there is no match, which is also the case when detPrecioCompany
    ''' is empty. Example: COLOR has A and B, COMPANY has B and C. A gives CC = 2 = count, so II = 1
    ''' and Detalle1 = "COLOR: A, ". B matches at index 0. The second pass finds C missing from
    ''' COLOR, so the labels read "COLOR: A,  distinto a COMPANY: C, ".
    ''' </summary>
    Private Sub CompararIguales()
        Dim CC, II As Integer
        Dim C1, C2, Detalle1, Detalle2 As String

        CC = 0
        II = 0
        Dim IntCantEle2 As Integer
        IntCantEle2 = 0
        Detalle1 = "COLOR: "
        Detalle2 = "COMPANY: "
        Try
            For i As Integer = 0 To detPrecio.Rows.Count - 1
                ' Codes are compared untrimmed with =, while the text shown in the labels is
                ' trimmed.
                C1 = detPrecio.Rows(i)("CODIGO")
                CC = 0
                For j As Integer = 0 To detPrecioCompany.Rows.Count - 1
                    C2 = detPrecioCompany.Rows(j)("CODIGO")
                    'Si es igual, se sale del ciclo y no cuenta nada
                    If C1 = C2 Then
                        Exit For
                    End If
                    'Si no existe, se cuenta
                    CC = CC + 1
                Next
                If CC = detPrecioCompany.Rows.Count() Then
                    II = II + 1
                    Detalle1 = Detalle1 & C1.ToString.Trim & ", "

                End If
            Next

            ' The reverse scan runs only when COLOR has unmatched codes. When only COMPANY has
            ' extras, nothing is reported here.
            If II > 0 Then
                For j As Integer = 0 To detPrecioCompany.Rows.Count() - 1
                    C2 = detPrecioCompany.Rows(j)("CODIGO")
                    CC = 0
                    For i As Integer = 0 To detPrecio.Rows.Count - 1
                        C1 = detPrecio.Rows(i)("CODIGO")
                        'Si es igual, se sale del ciclo y no cuenta nada
                        If C1 = C2 Then
                            Exit For
                        End If
                        'Si no existe, se cuenta
                        CC = CC + 1
                    Next
                    If CC = detPrecio.Rows.Count() Then
                        IntCantEle2 = IntCantEle2 + 1
                        Detalle2 = Detalle2 & C2.ToString.Trim & ", "
                    End If
                Next
            End If

            ' DetalleDistintos is set to 1 only in this case and is never reset in this method, so
            ' a later run with no differences leaves its earlier value in place.
            If IntCantEle2 > 0 And II > 0 Then
                DetalleDistintos = 1
                Label38.Text = Detalle1 & " distinto a " & Detalle2
                TextBox24.Text = Detalle1 & " distinto a " & Detalle2
            End If

        Finally
        End Try
    End Sub

    ''' <summary>
    ''' Lists the codes of the table with more rows that are missing from the other table. A tie in
    ''' row count goes to the Else branch, which checks COMPANY codes against COLOR. Example: COLOR
    ''' has A, B and C, COMPANY has A and B, giving "Código de productos que faltan en COMPANY: C,
    ''' ". Codes missing from the larger table are not looked for.
    ''' </summary>
    Private Sub CompararColorCompany()
        Dim CC As Integer
        Dim C1, C2, Detalle1 As String

        CC = 0
        Detalle1 = "Código de productos que faltan en "
        Try
            If detPrecio.Rows.Count > detPrecioCompany.Rows.Count Then
                Detalle1 = Detalle1 & "COMPANY: "
                For i As Integer = 0 To detPrecio.Rows.Count - 1
                    C1 = detPrecio.Rows(i)("CODIGO")
                    CC = 0
                    For j As Integer = 0 To detPrecioCompany.Rows.Count - 1
                        C2 = detPrecioCompany.Rows(j)("CODIGO")
                        'Si es igual, se sale del ciclo y no cuenta nada
                        If C1 = C2 Then
                            Exit For
                        End If
                        'Si no existe, se cuenta
                        CC = CC + 1
                    Next
                    ' CC reaches the row count only when the inner loop ran to the end without
                    ' hitting Exit For, meaning no match was found.
                    If CC = detPrecioCompany.Rows.Count() Then
                        Detalle1 = Detalle1 & C1.ToString.Trim & ", "
                    End If
                Next
            Else
                Detalle1 = Detalle1 & "COLOR: "
                For i As Integer = 0 To detPrecioCompany.Rows.Count - 1
                    C2 = detPrecioCompany.Rows(i)("CODIGO")
                    CC = 0
                    For j As Integer = 0 To detPrecio.Rows.Count - 1
                        C1 = detPrecio.Rows(j)("CODIGO")
                        'Si es igual, se sale del ciclo y no cuenta nada
                        If C1 = C2 Then
                            Exit For
                        End If
                        'Si no existe, se cuenta
                        CC = CC + 1
                    Next
                    If CC = detPrecio.Rows.Count() Then
                        Detalle1 = Detalle1 & C2.ToString.Trim & ", "
                    End If
                Next
            End If
            ' The header ends with ": ", so EndsWith(", ") is True only once at least one code was
            ' appended. When no code is missing, the labels keep their earlier text.
            If Detalle1.EndsWith(", ") Then
                Label38.Text = Detalle1
                TextBox24.Text = Detalle1
            End If

        Finally
        End Try
    End Sub
    ''' <summary>
    ''' Resets the staging values between rows. TextBox18.Text is cleared twice, and TextBox17.Text
    ''' and PrecioRedondeo are left as they are.
    ''' </summary>
    Private Sub LimpiarDetalle()
        TextBox17.Tag = 0
        CodigoBarra = ""
        TextBox18.Text = ""
        TextBox18.Tag = 0
        TextBox18.Text = ""
        TextBox19.Tag = 0
        TextBox19.Text = ""
        TextBox22.Tag = 0
        TextBox22.Text = ""
        TextBox23.Tag = 0
        TextBox23.Text = ""
        PrecioActual = 0
        NuevoPrecio = 0
    End Sub

    ''' <summary>
    ''' Appends one row to detPrecio from the staged values. Lin is the 1-based position: with 4
    ''' rows already present, the new row gets Lin 5 and sits at index 4. The fields are then
    ''' written through Rows(columna - 1), which relies on Add placing the row at the end. detPrecio
    ''' must already have all of these columns.
    ''' </summary>
    Private Sub MakeDataSetPrecio()
        Dim fila As DataRow
        Dim columna As Integer = detPrecio.Rows.Count + 1
        fila = detPrecio.NewRow
        fila("Lin") = columna
        detPrecio.Rows.Add(fila)

        detPrecio.Rows(columna - 1)("Codigo") = CodigoBarra
        detPrecio.Rows(columna - 1)("CodProducto") = TextBox17.Tag
        detPrecio.Rows(columna - 1)("Descripcion") = TextBox17.Text
        detPrecio.Rows(columna - 1)("CodCategoria") = TextBox18.Tag
        detPrecio.Rows(columna - 1)("Categoria") = TextBox18.Text
        detPrecio.Rows(columna - 1)("CodSubcategoria") = TextBox19.Tag
        detPrecio.Rows(columna - 1)("Subcategoria") = TextBox19.Text
        detPrecio.Rows(columna - 1)("CodLinea") = TextBox22.Tag
        detPrecio.Rows(columna - 1)("Linea") = TextBox22.Text
        detPrecio.Rows(columna - 1)("CodRubro") = TextBox23.Tag
        detPrecio.Rows(columna - 1)("Rubro") = TextBox23.Text
        detPrecio.Rows(columna - 1)("PrecioUltimo") = PrecioActual
        detPrecio.Rows(columna - 1)("NuevoPrecio") = NuevoPrecio
        detPrecio.Rows(columna - 1)("PrecioRed") = PrecioRedondeo

    End Sub
    ''' <summary>
    ''' Same as MakeDataSetPrecio but writes to detPrecioCompany. Its Lin numbering is independent
    ''' of detPrecio's, so the two tables both start at 1.
    ''' </summary>
    Private Sub MakeDataSetPrecioCompany()
        Dim fila As DataRow
        Dim columna As Integer = detPrecioCompany.Rows.Count + 1
        fila = detPrecioCompany.NewRow
        fila("Lin") = columna
        detPrecioCompany.Rows.Add(fila)

        detPrecioCompany.Rows(columna - 1)("Codigo") = CodigoBarra
        detPrecioCompany.Rows(columna - 1)("CodProducto") = TextBox17.Tag
        detPrecioCompany.Rows(columna - 1)("Descripcion") = TextBox17.Text
        detPrecioCompany.Rows(columna - 1)("CodCategoria") = TextBox18.Tag
        detPrecioCompany.Rows(columna - 1)("Categoria") = TextBox18.Text
        detPrecioCompany.Rows(columna - 1)("CodSubcategoria") = TextBox19.Tag
        detPrecioCompany.Rows(columna - 1)("Subcategoria") = TextBox19.Text
        detPrecioCompany.Rows(columna - 1)("CodLinea") = TextBox22.Tag
        detPrecioCompany.Rows(columna - 1)("Linea") = TextBox22.Text
        detPrecioCompany.Rows(columna - 1)("CodRubro") = TextBox23.Tag
        detPrecioCompany.Rows(columna - 1)("Rubro") = TextBox23.Text
        detPrecioCompany.Rows(columna - 1)("PrecioUltimo") = PrecioActual
        detPrecioCompany.Rows(columna - 1)("NuevoPrecio") = NuevoPrecio
        detPrecioCompany.Rows(columna - 1)("PrecioRed") = PrecioRedondeo

    End Sub

End Class
End Namespace

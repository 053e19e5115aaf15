' Manages the detail lines of a production form. The lines live in dtDetalle, are edited through
' TextBox5, TextBox6 and TxtMoneda2 to TxtMoneda5, and are shown in dgDetalle. estadoDetalle and
' Linea are shared state: 0 means a new line is being entered, and 2 means the 1-based line Linea
' is being edited. CargarLinea, MakeDataSet and EliminarDetalle move the form between these modes.
' CargarOrigenCosto sums the record's origin rows into a cost pool in TxtMoneda8, and MakeTotales
' spreads that pool over the lines by PRECIO × CANTIDAD and splits the quantities into two totals.
' MakeTableOrigenCosto must run before CargarOrigenCosto, which clears and refills its table.
Namespace Stock
Partial Public Class PRODUCCIONHUEVOS
    Inherits System.Windows.Forms.Form

    Private sentenciaProduccionHuevos As SentProduccionHuevos.PRODUCCIONHUEVOS
    ''' <summary>
    ''' Writes the entry fields into dtDetalle as text. In edit mode (estadoDetalle 2) it overwrites
    ''' row Linea - 1. Otherwise it appends a row whose LIN is its 1-based position: with 3 rows,
    ''' the new row gets LIN 4 at index 3. MakeTotales then recomputes COSTO, TOTAL and the quantity
    ''' totals.
    ''' </summary>
    Private Sub MakeDataSet()
        If estadoDetalle = 2 Then
            dtDetalle.Rows(Linea - 1)("CODPRODUCTO") = TextBox5.Tag
            dtDetalle.Rows(Linea - 1)("CODIGOBARRA") = TextBox5.Text
            dtDetalle.Rows(Linea - 1)("DESCRIPCION") = TextBox6.Text
            dtDetalle.Rows(Linea - 1)("CANTIDAD") = TxtMoneda2.Text
            dtDetalle.Rows(Linea - 1)("PRECIO") = TxtMoneda3.Text
            dtDetalle.Rows(Linea - 1)("COSTO") = TxtMoneda4.Text
            dtDetalle.Rows(Linea - 1)("TOTAL") = TxtMoneda5.Text

            ' Resetting both values means the next commit appends a row unless CargarLinea
            ' switches back to edit mode.
            Linea = 0
            estadoDetalle = 0
        Else
            ' elemento is taken before Add, so it equals the new row's position and keeps LIN at
            ' index + 1, which the mouse handler relies on when it turns LIN into Linea.
            Dim elemento As Integer = dtDetalle.Rows.Count + 1
            Dim row As DataRow = dtDetalle.NewRow()
            row("LIN") = elemento
            dtDetalle.Rows.Add(row)
            dtDetalle.Rows(elemento - 1)("CODPRODUCTO") = TextBox5.Tag
            dtDetalle.Rows(elemento - 1)("CODIGOBARRA") = TextBox5.Text
            dtDetalle.Rows(elemento - 1)("DESCRIPCION") = TextBox6.Text
            dtDetalle.Rows(elemento - 1)("CANTIDAD") = TxtMoneda2.Text
            dtDetalle.Rows(elemento - 1)("PRECIO") = TxtMoneda3.Text
            dtDetalle.Rows(elemento - 1)("COSTO") = TxtMoneda4.Text
            dtDetalle.Rows(elemento - 1)("TOTAL") = TxtMoneda5.Text

        End If

        MakeTotales()
    End Sub
    ''' <summary>
    ''' The style only applies because MappingName matches the table name "dtDetalle". Columns
    ''' appear in the order they are added, so TOTAL (TextCol11) is last. CODPRODUCTO has no column
    ''' style, so it stays in the table but is not shown.
    ''' </summary>
    Private Sub MakeDataStyle()
        Dim TableStyle1 As New DataGridTableStyle
        TableStyle1.MappingName = "dtDetalle"

        TableStyle1.AlternatingBackColor = Color.LightGray
        TableStyle1.AllowSorting = False

        Dim TextCol0, TextCol11, TextCol2, TextCol3, TextCol4, TextCol5, TextCol6 As New DataGridTextBoxColumn
        TextCol0.MappingName = "LIN"
        TextCol0.HeaderText = "Nº"
        TextCol0.Width = 50
        TableStyle1.GridColumnStyles.Add(TextCol0)

        TextCol2.MappingName = "CODIGOBARRA"
        TextCol2.HeaderText = "Producto"
        TextCol2.Width = 150
        TableStyle1.GridColumnStyles.Add(TextCol2)

        TextCol3.MappingName = "DESCRIPCION"
        TextCol3.HeaderText = ""
        ' The description column takes what is left of the form's width after the fixed columns,
        ' and is only recomputed when this method runs again.
        TextCol3.Width = Me.Width - 950
        TableStyle1.GridColumnStyles.Add(TextCol3)

        TextCol4.MappingName = "CANTIDAD"
        TextCol4.HeaderText = "Cantidad"
        TextCol4.Width = 100
        TextCol4.Alignment = HorizontalAlignment.Right

        TableStyle1.GridColumnStyles.Add(TextCol4)

        TextCol5.MappingName = "PRECIO"
        TextCol5.HeaderText = "Precio"
        TextCol5.Width = 100
        TextCol5.Alignment = HorizontalAlignment.Right
        TableStyle1.GridColumnStyles.Add(TextCol5)

        TextCol6.MappingName = "COSTO"
        TextCol6.HeaderText = "Costo"
        TextCol6.Width = 100
        TextCol6.Alignment = HorizontalAlignment.Right
        TableStyle1.GridColumnStyles.Add(TextCol6)

        TextCol11.MappingName = "TOTAL"
        TextCol11.HeaderText = "Sub Total"
        TextCol11.Width = 100
        TextCol11.Alignment = HorizontalAlignment.Right

        TableStyle1.GridColumnStyles.Add(TextCol11)

        TableStyle1.PreferredRowHeight = 40

        TableStyle1.SelectionBackColor = Color.SteelBlue

        ' TableStyles rejects two styles with the same MappingName, so the old style is cleared
        ' before the new one is added.
        dgDetalle.ReadOnly = True
        dgDetalle.TableStyles.Clear()
        dgDetalle.TableStyles.Add(TableStyle1)

    End Sub
    Private Sub agregarNuevoDetalle()
        limpiarDetalle()
        TextBox5.Focus()

    End Sub
    ''' <summary>
    ''' Loads line Linea into the entry fields and switches to edit mode. Numeric columns are stored
    ''' as text and converted with CDec before formatting. Any exception, such as Linea 0 giving
    ''' index -1, is swallowed, and the steps already done are kept.
    ''' </summary>
    Private Sub CargarLinea()
        Try

            TextBox5.Tag = dtDetalle.Rows(Linea - 1)("CODPRODUCTO")
            TextBox5.Text = dtDetalle.Rows(Linea - 1)("CODIGOBARRA")
            TextBox6.Text = dtDetalle.Rows(Linea - 1)("DESCRIPCION")
            TxtMoneda2.TextoSQL(CDec(dtDetalle.Rows(Linea - 1)("CANTIDAD")))
            TxtMoneda3.TextoSQL(CDec(dtDetalle.Rows(Linea - 1)("PRECIO")))
            TxtMoneda4.TextoSQL(CDec(dtDetalle.Rows(Linea - 1)("COSTO")))
            TxtMoneda5.TextoSQL(CDec(dtDetalle.Rows(Linea - 1)("TOTAL")))

            ' When MakeTotales redistributes cost it borrows TxtMoneda4 and TxtMoneda5 and leaves
            ' them at 0, so the loaded COSTO and TOTAL fields can read 0 after this call.
            MakeTotales()

            estadoDetalle = 2

            TextBox5.SelectionStart = 0
            TextBox5.Select(0, TextBox5.Text.Length)
            TextBox5.Focus()


        Catch ex As Exception
        End Try

    End Sub
    ''' <summary>
    ''' Validates and commits the entry fields, then moves to the next grid line and loads it for
    ''' editing. A product code is required, and CODIGOBARRA must be unique. In edit mode the line
    ''' being edited is skipped in the comparison; in new-line mode all rows are checked; any other
    ''' estadoDetalle value skips the check.
    ''' </summary>
    Private Sub AgregarDetalle()
        If TextBox5.Text.Length = 0 Then
            Mensaje("Ingrese un Producto", WinPopup1)

            TextBox5.Focus()
            Exit Sub
        End If

        Dim cant As Long = dtDetalle.Rows.Count

        For i As Long = 1 To cant
            If estadoDetalle = 2 And i <> Linea Then
                If dtDetalle.Rows(i - 1)("CODIGOBARRA") = TextBox5.Text Then
                    Mensaje("Ya existe este codigo en el detalle", WinPopup1)

                    TextBox5.Focus()
                    Return
                End If
            Else
                If estadoDetalle = 0 Then


                    If dtDetalle.Rows(i - 1)("CODIGOBARRA") = TextBox5.Text Then
                        Mensaje("Ya existe este codigo en el detalle", WinPopup1)

                        TextBox5.Focus()
                        Return
                    End If
                End If
            End If
        Next


        ' The style is reapplied on every commit, so the first commit also sets up the grid.
        MakeDataSet()
        MakeDataStyle()


        ' Selection advances one row and wraps around. With 3 rows and index 2 current it moves to
        ' index 0 (Linea 1); from index 0 it moves to 1 (Linea 2). CargarLinea then puts that row
        ' in edit mode.
        If dtDetalle.Rows.Count > 0 Then
            dgDetalle.UnSelect(dgDetalle.CurrentRowIndex)
            If dgDetalle.CurrentRowIndex = dtDetalle.Rows.Count - 1 Then
                dgDetalle.CurrentRowIndex = 0
            Else
                dgDetalle.CurrentRowIndex += 1
            End If
            dgDetalle.Select(dgDetalle.CurrentRowIndex)

            Linea = dgDetalle.CurrentRowIndex + 1
            CargarLinea()

        End If

    End Sub
    ''' <summary>
    ''' Deletes line Linea after confirmation, renumbers LIN and rebinds the grid. With Linea 0
    ''' nothing is deleted, but the grid is still rebound.
    ''' </summary>
    Private Sub EliminarDetalle()
        Dim elemento As Integer
        Dim ds As DataSet
        Dim cont As Long
        If Linea <> 0 Then


            If MsgBox("¿Desea eliminar este detalle?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, "Ajuste") = MsgBoxResult.Yes Then
                ds = New DataSet
                elemento = Linea - 1
                ' Linea is cleared before the delete, so no line stays selected even if the delete
                ' fails.
                Linea = 0
                Try
                    dtDetalle.Rows(elemento).Delete()

                Catch ex As Exception

                    Mensaje("Seleccione una linea!", WinPopup1)
                End Try

                cont = dtDetalle.Rows.Count - 1
                elemento = 0
                Do While elemento <= cont
                    dtDetalle.Rows(elemento)("Lin") = elemento + 1
                    elemento = elemento + 1
                Loop
                estadoDetalle = 0
                MakeTotales()
            Else
                dgDetalle.UnSelect(dgDetalle.CurrentRowIndex)
                TextBox5.Focus()

            End If
            limpiarDetalle()

        End If

        ' If rows remain, the current cell moves to the last row. If none remain, the style and
        ' data source are removed and the grid shows empty.
        If dtDetalle.Rows.Count <> 0 Then

            dgDetalle.DataSource = dtDetalle

            Dim row As Integer = dtDetalle.Rows.Count - 1
            Dim e As New DataGridCell(row, 0)

            dgDetalle.CurrentCell = e
        Else
            dgDetalle.TableStyles.Clear()

            dgDetalle.DataSource = Nothing

        End If

        TextBox5.Focus()

    End Sub
    ''' <summary>
    ''' Only reacts while cmdGrabar is enabled. The clicked row's LIN value in column 0 becomes
    ''' Linea, which matches the row's position because LIN is kept at index + 1 and sorting is off.
    ''' Any exception, such as from a click outside the rows, is ignored.
    ''' </summary>
    Private Sub dgDetalle_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles dgDetalle.MouseUp
        If cmdGrabar.Enabled = False Then
            cmdNuevo.Focus()
            Exit Sub
        End If
        Try

            Dim d As DataGrid = CType(sender, DataGrid)
            Dim hti As DataGrid.HitTestInfo = d.HitTest(e.X, e.Y)

            Linea = dgDetalle.Item(hti.Row, 0)

            dgDetalle.Select(hti.Row)
            CargarLinea()

        Catch

        Finally
        End Try
    End Sub
    ''' <summary>
    ''' Keeps focus away from the grid while scrolling: it goes to the product box when cmdGrabar is
    ''' enabled, otherwise to cmdNuevo.
    ''' </summary>
    Private Sub dgDetalle_Scroll(sender As Object, e As EventArgs) Handles dgDetalle.Scroll
        If cmdGrabar.Enabled = True Then
            TextBox5.Focus()
            Exit Sub
        End If
        cmdNuevo.Focus()
    End Sub
    ''' <summary>
    ''' Does nothing when TxtMoneda8 is empty. With cmdGrabar enabled, the TxtMoneda8 pool is split
    ''' over lines with positive quantity by their share of PRECIO × CANTIDAD: TOTAL gets pool ×
    ''' share, and COSTO gets that amount divided by the quantity. Example: pool 1000, line A 10 × 5
    ''' = 50, line B 20 × 10 = 200, weight 250; A gets TOTAL 200 and COSTO 20, B gets TOTAL 800 and
    ''' COSTO 40.
    ''' </summary>
    Private Sub MakeTotales()
        Dim cont, cont2, cont5 As Integer
        Dim numerador, costo, vuelto, unitario, kgtotales, huevos, descarte As Decimal

        Try
            If Not TxtMoneda8.Text.Equals("") Then
                If cmdGrabar.Enabled = True Then

                    numerador = TxtMoneda8.Text

                    cont2 = dtDetalle.Rows.Count - 1
                    cont = 0
                    Do While cont <= cont2

                        If CDec(dtDetalle.Rows(cont)("CANTIDAD")) > 0 Then
                            costo += CDec(dtDetalle.Rows(cont)("PRECIO")) * CDec(dtDetalle.Rows(cont)("CANTIDAD"))

                        End If
                        cont += 1
                    Loop

                    Dim cont4 As Integer = dtDetalle.Rows.Count - 1
                    cont = 0
                    Do While cont <= cont4

                        If CDec(dtDetalle.Rows(cont)("CANTIDAD")) > 0 Then

                            ' If every positive-quantity line has PRECIO 0, the weight is 0, the
                            ' decimal division throws, and the catch below zeroes both totals.
                            unitario = (CDec(dtDetalle.Rows(cont)("PRECIO")) * CDec(dtDetalle.Rows(cont)("CANTIDAD")) / (costo))

                            ' TxtMoneda4 and TxtMoneda5 are only used here to format the values
                            ' and are reset to 0 afterwards, so anything typed in them is
                            ' overwritten.
                            TxtMoneda4.TextoSQL((numerador * unitario) / CDec(dtDetalle.Rows(cont)("CANTIDAD")))
                            TxtMoneda5.TextoSQL(numerador * unitario)
                            dtDetalle.Rows(cont)("COSTO") = TxtMoneda4.Text
                            dtDetalle.Rows(cont)("TOTAL") = TxtMoneda5.Text

                            TxtMoneda4.TextoSQL(0)
                            TxtMoneda5.TextoSQL(0)

                        End If

                        kgtotales = kgtotales + CDec(dtDetalle.Rows(cont)("CANTIDAD"))

                        cont = cont + 1
                    Loop

                Else
                    Dim cont3 As Integer = dtDetalle.Rows.Count - 1
                    cont = 0
                    Do While cont <= cont3

                        kgtotales = kgtotales + CDec(dtDetalle.Rows(cont)("CANTIDAD"))
                        cont = cont + 1

                    Loop
                End If

                cont5 = dtDetalle.Rows.Count - 1
                cont = 0
                Do While cont <= cont5
                    ' Rows whose product is a discard product in PRODUCCIONCONFIGHUEVOS (the lookup
                    ' returns more than zero) add to TxtMoneda9; all others add to TxtMoneda10.
                    If funcion.Descripcion_Tabla("CODDESCARTE", "PRODUCCIONCONFIGHUEVOS", "CODDESCARTE", dtDetalle.Rows(cont).Item("CODPRODUCTO"), EmpCodigo) > 0 Then
                        descarte += CDec(dtDetalle.Rows(cont)("CANTIDAD"))
                    Else
                        huevos += CDec(dtDetalle.Rows(cont)("CANTIDAD"))
                    End If
                    cont = cont + 1
                Loop

                TxtMoneda9.TextoSQL(descarte)
                TxtMoneda10.TextoSQL(huevos)

            End If
        Catch ex As Exception
            ' Any failure, including non-numeric text in TxtMoneda8 or in a quantity, zeroes both
            ' totals. Rows already updated keep their new COSTO and TOTAL.
            TxtMoneda9.TextoSQL(0)
            TxtMoneda10.TextoSQL(0)
        End Try

    End Sub
    ''' <summary>
    ''' Builds the schema of dtOrigenCostoHuevos. Codes are Long, while CANTIDAD, COSTO and TOTAL
    ''' are String because they hold text already formatted by TxtMoneda2.
    ''' </summary>
    Private Sub MakeTableOrigenCosto()
        dtOrigenCostoHuevos = New DataTable("dtOrigenCostoHuevos")
        Dim Lin As New DataColumn("LIN", GetType(Long))
        Dim TipoHuevo As New DataColumn("TIPO", GetType(String))
        Dim CodCompra As New DataColumn("CODCOMPRA", GetType(Long))
        Dim CodTransferencia As New DataColumn("CODTRANSFERENCIA", GetType(Long))
        Dim CodAjuste As New DataColumn("CODAJUSTE", GetType(Long))
        Dim Comprobante As New DataColumn("COMPROBANTE", GetType(String))
        Dim Numero As New DataColumn("NUMERO", GetType(String))
        Dim CodProducto As New DataColumn("CODPRODUCTO", GetType(Long))
        Dim CodigoBarra As New DataColumn("CODIGOBARRA", GetType(String))
        Dim Descripcion As New DataColumn("DESCRIPCION", GetType(String))
        Dim Cantidad As New DataColumn("CANTIDAD", GetType(String))
        Dim Costo As New DataColumn("COSTO", GetType(String))
        Dim SubTotal As New DataColumn("TOTAL", GetType(String))

        dtOrigenCostoHuevos.Columns.Add(Lin)
        dtOrigenCostoHuevos.Columns.Add(TipoHuevo)
        dtOrigenCostoHuevos.Columns.Add(CodCompra)
        dtOrigenCostoHuevos.Columns.Add(CodTransferencia)
        dtOrigenCostoHuevos.Columns.Add(CodAjuste)
        dtOrigenCostoHuevos.Columns.Add(Comprobante)
        dtOrigenCostoHuevos.Columns.Add(Numero)
        dtOrigenCostoHuevos.Columns.Add(CodProducto)
        dtOrigenCostoHuevos.Columns.Add(CodigoBarra)
        dtOrigenCostoHuevos.Columns.Add(Descripcion)
        dtOrigenCostoHuevos.Columns.Add(Cantidad)
        dtOrigenCostoHuevos.Columns.Add(Costo)
        dtOrigenCostoHuevos.Columns.Add(SubTotal)

    End Sub
    ''' <summary>
    ''' Reloads the origin rows for Val(Me.Tag) and computes three sums. TxtMoneda6 gets the
    ''' quantities of rows with a nonzero CODCOMPRA or CODTRANSFERENCIA. TxtMoneda7 gets the
    ''' quantities of TIPO "Ajuste" rows. TxtMoneda8 gets CANTIDAD × COSTO summed over all rows,
    ''' which is the pool MakeTotales spreads.
    ''' </summary>
    Private Sub CargarOrigenCosto()
        dtOrigenCostoHuevos.Rows.Clear()

        Dim dsCosto As DataTable = sentProduccionHuevos.DsRecorrerOrigenCosto(Val(Me.Tag))
        ' TxtMoneda2 is an entry field borrowed to format each value, so limpiarDetalle also runs
        ' after each row.
        limpiarDetalle()

        Dim dblCosto As Decimal
        TextBox7.Tag = 0
        TextBox7.Text = ""
        Label9.Text = ""
        TxtMoneda6.TextoSQL(0)
        TxtMoneda7.TextoSQL(0)
        TxtMoneda8.TextoSQL(0)
        Dim comp, total As Integer
        Dim banderin As Decimal
        Dim banderin2 As Decimal
        Dim banderincosto As Decimal
        Dim codproducto As Long
        Try
            For comp = 0 To dsCosto.Rows.Count - 1
                dtOrigenCostoHuevos.Rows.Add(dtOrigenCostoHuevos.NewRow())
                dtOrigenCostoHuevos.Rows(comp)("LIN") = dsCosto.Rows(comp)("LINEANUMERO")
                dtOrigenCostoHuevos.Rows(comp)("CODCOMPRA") = dsCosto.Rows(comp)("CODCOMPRA")
                dtOrigenCostoHuevos.Rows(comp)("CODTRANSFERENCIA") = dsCosto.Rows(comp)("CODTRANSFERENCIA")
                dtOrigenCostoHuevos.Rows(comp)("CODAJUSTE") = dsCosto.Rows(comp)("CODAJUSTE")
                dtOrigenCostoHuevos.Rows(comp)("TIPO") = dsCosto.Rows(comp)("TIPO")
                dtOrigenCostoHuevos.Rows(comp)("COMPROBANTE") = dsCosto.Rows(comp)("COMPROBANTE")
                dtOrigenCostoHuevos.Rows(comp)("NUMERO") = dsCosto.Rows(comp)("NUMERO")
                dtOrigenCostoHuevos.Rows(comp)("CODPRODUCTO") = dsCosto.Rows(comp)("CODPRODUCTO")
                dtOrigenCostoHuevos.Rows(comp)("CODIGOBARRA") = dsCosto.Rows(comp)("CODIGOBARRA")
                dtOrigenCostoHuevos.Rows(comp)("DESCRIPCION") = dsCosto.Rows(comp)("DESCRIPCION")
                TxtMoneda2.TextoSQL(CDec(dsCosto.Rows(comp)("CANTIDAD")))
                dtOrigenCostoHuevos.Rows(comp)("CANTIDAD") = TxtMoneda2.Text
                TxtMoneda2.TextoSQL(CDec(dsCosto.Rows(comp)("COSTO")))
                dtOrigenCostoHuevos.Rows(comp)("COSTO") = TxtMoneda2.Text
                ' TOTAL comes from the unformatted source values, e.g. CANTIDAD 12 and COSTO 2.5
                ' give 30.
                TxtMoneda2.TextoSQL(CDec(dsCosto.Rows(comp)("CANTIDAD")) * CDec(dsCosto.Rows(comp)("COSTO")))

                dtOrigenCostoHuevos.Rows(comp)("TOTAL") = TxtMoneda2.Text

                If dsCosto.Rows(comp)("TIPO") = "Ajuste" Then banderincosto += dsCosto.Rows(comp)("CANTIDAD")


                ' TextBox7 and Label9 track the source product of rows with a CODTRANSFERENCIA or
                ' CODCOMPRA. The first product fills in its code and description. A later,
                ' different product sets the code to "-----" and appends its description, and
                ' tracking then stops. For products 5, 5, 8 the result is "-----" with both
                ' descriptions.
                If Not TextBox7.Text.Equals("-----") Then
                    If dsCosto.Rows(comp)("CODTRANSFERENCIA") <> "0" And TextBox7.Tag <> dsCosto.Rows(comp)("CODPRODUCTO") Then
                        TextBox7.Tag = dsCosto.Rows(comp)("CODPRODUCTO")
                        If TextBox7.Text.Equals("") Then
                            TextBox7.Text = funcion.Descripcion_Tabla("CODIGOBARRA", "PRODUCTOS", "CODPRODUCTO", TextBox7.Tag, EmpCodigo)
                            Label9.Text = funcion.Descripcion_Tabla("DESPRODUCTO", "PRODUCTOS", "CODPRODUCTO", TextBox7.Tag, EmpCodigo)
                        Else
                            TextBox7.Text = "-----"
                            Label9.Text = Label9.Text & " - " & funcion.Descripcion_Tabla("DESPRODUCTO", "PRODUCTOS", "CODPRODUCTO", TextBox7.Tag, EmpCodigo)
                        End If
                    End If
                    If dsCosto.Rows(comp)("CODCOMPRA") <> "0" And TextBox7.Tag <> dsCosto.Rows(comp)("CODPRODUCTO") Then
                        TextBox7.Tag = dsCosto.Rows(comp)("CODPRODUCTO")
                        If TextBox7.Text.Equals("") Then
                            TextBox7.Text = funcion.Descripcion_Tabla("CODIGOBARRA", "PRODUCTOS", "CODPRODUCTO", TextBox7.Tag, EmpCodigo)
                            Label9.Text = funcion.Descripcion_Tabla("DESPRODUCTO", "PRODUCTOS", "CODPRODUCTO", TextBox7.Tag, EmpCodigo)
                        Else
                            TextBox7.Text = "-----"
                            Label9.Text = Label9.Text & " - " & funcion.Descripcion_Tabla("DESPRODUCTO", "PRODUCTOS", "CODPRODUCTO", TextBox7.Tag, EmpCodigo)
                        End If
                    End If
                End If
                If dsCosto.Rows(comp)("CODCOMPRA") <> "0" Or dsCosto.Rows(comp)("CODTRANSFERENCIA") <> "0" Then banderin += dsCosto.Rows(comp)("CANTIDAD")

                banderin2 = banderin2 + (CDec(dsCosto.Rows(comp)("CANTIDAD")) * CDec(dsCosto.Rows(comp)("COSTO")))
                limpiarDetalle()
            Next
        Finally
            ' The Finally writes the sums even when a row fails, so partial totals appear before
            ' the exception propagates. With no rows, the fields keep the 0 set earlier.
            If dtOrigenCostoHuevos.Rows.Count > 0 Then
                TxtMoneda6.TextoSQL(banderin)
                TxtMoneda7.TextoSQL(banderincosto)
                TxtMoneda8.TextoSQL(banderin2)
            End If
        End Try
    End Sub
End Class
End Namespace

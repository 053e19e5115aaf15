' Builds or updates one detail line of a stock transfer grid from the form's entry controls, and
' for the first line of a transfer decides how the transfer will affect production records.
' MakeDataSet reads the product, quantity, cost and total controls and filters the container rows
' in dtEnvase into a text suffix with an average weight. It then either overwrites the row being
' edited in detTransferencias or appends a new one. When a new first line is added while saving is
' enabled, it queries the production tables and sets a group of form-level flags and checkbox
' captions. Every path ends by calling MakeTotales, so the totals always match the grid.
Imports System.Data.SqlClient
Imports System.Data.Sql
Imports System.Drawing.Printing
Imports System.Windows.Forms.Cursors
Namespace Stock
Partial Public Class TransferenciasProduccion
    Inherits System.Windows.Forms.Form


    Private Sub MakeDataSet()
        Dim mcantidadEnvase As Decimal
        ' CDec on the Tag of the minimum-quantity box gives the container count used as the
        ' divisor for the average weight below; a non-numeric Tag throws here before the grid is
        ' touched.
        mcantidadEnvase = CDec(TxtMoneda35.Tag)
        ' Collects one "NumEnvase = Cantidad x Peso" piece per visible container row, joined by "
        ' - ". For example, two rows give "E1 = 2 x 5 - E2 = 1 x 3".
        Dim m_mddetalle As String = ""
        Dim i As Integer
        'Comprobamos si se grabo el Envase
        If Me.cmdGrabar.Enabled = False Then
            'Filtramos las bandejas de acuerdo a la linea de detalle
            dtEnvase.DefaultView.RowFilter = "Lin = " & detTransferencias.Rows.Count + 1 & " and CodProducto = " & TextBox6.Tag
        End If
        ' With no visible container rows, m_mddetalle stays empty, so no average is computed and
        ' the stored description is just the product text and a line break.
        If dtEnvase.DefaultView.Count > 0 Then
            ' Reads every row of the filtered view in order, so the pieces appear in the view's
            ' row order.
            For i = 0 To dtEnvase.DefaultView.Count - 1
                ' Adds the separator before every piece except the first, so the text never starts
                ' with " - ".
                If Not m_mddetalle.Equals("") Then m_mddetalle &= " - "
                ' Each piece concatenates the container number, quantity and weight columns as the
                ' view returns them, without formatting.
                m_mddetalle &= dtEnvase.DefaultView(i).Item("NumEnvase") & " = " & dtEnvase.DefaultView(i).Item("Cantidad") & " x " & _
            dtEnvase.DefaultView(i).Item("Peso")
            Next
            ' The average weight per container is appended as "PP". It stays 0 when the container
            ' count is not positive, which also prevents a division by zero.
            Dim peso As Decimal
            If mcantidadEnvase > 0 Then
                ' A 12-character product code, combined with Verificar_ValorEntero returning 0 for
                ' the PESABLE column, selects the scaled formula. Otherwise the quantity is simply
                ' divided by the container count.
                If TextBox6.Text.Length = 12 And funcion.Verificar_ValorEntero("PESABLE", "PRODUCTOS", "CODPRODUCTO", Val(TextBox6.Tag), EmpCodigo) = 0 Then
                    ''SACAR EL PROMEDIO PESABLE
                    Dim PESOMAXIMO As Decimal
                    PESOMAXIMO = funcion.Descripcion_Tabla("''), (PESOMAXIMO", "PRODUCTOS", "CODPRODUCTO", Val(TextBox6.Tag), EmpCodigo)
                    ' Scaled case: quantity 10, PESOMAXIMO 2 and 4 containers give 10 × 2 / 4 = 5.
                    peso = (CDec(TxtMoneda3.Text) * PESOMAXIMO) / mcantidadEnvase
                Else
                    ' Plain case: quantity 10 and 4 containers give 2.5. A non-numeric TxtMoneda3
                    ' text throws at CDec.
                    peso = CDec(TxtMoneda3.Text) / mcantidadEnvase
                End If
            Else
                ' A zero or negative container count leaves peso at 0, so the PP suffix is skipped
                ' by the next check.
                peso = 0
            End If
            ' Math.Round uses banker's rounding by default, so 2.5 rounded to 0 decimals prints
            ' "PP = 2", and 3.5 prints "PP = 4".
            If peso > 0 Then m_mddetalle &= " - " & "PP = " & Math.Round(peso, CInt(CANDECIMALESCANTIDAD))
        End If

        ' Linea is a 1-based line number, so row Linea - 1 is the one edited. The edit path never
        ' runs the production checks and leaves the production flags as they were.
        If EstadoDetalle = 2 Then
            'MODIFICANDO
            detTransferencias.Rows(Linea - 1)("Codigo") = Me.TextBox6.Text
            ' Stores the product text, then CRLF, then the container detail. When the detail is
            ' empty, the description ends with a bare line break.
            detTransferencias.Rows(Linea - 1)("Descripcion") = Me.TextBox7.Text & vbCrLf & m_mddetalle
            detTransferencias.Rows(Linea - 1)("CantidadBruta") = Me.TxtMoneda33.Text
            detTransferencias.Rows(Linea - 1)("CantidadMinima") = Me.TxtMoneda35.Text
            ' CantidadEnvase takes the Tag of TxtMoneda35 (the same value used as the divisor
            ' above), while CantidadMinima takes its Text.
            detTransferencias.Rows(Linea - 1)("CantidadEnvase") = TxtMoneda35.Tag
            detTransferencias.Rows(Linea - 1)("Cantidad") = Me.TxtMoneda3.Text
            detTransferencias.Rows(Linea - 1)("CostoUltimo") = Me.TxtMoneda4.Text
            detTransferencias.Rows(Linea - 1)("CostoPromedio") = Me.TxtMoneda8.Text
            detTransferencias.Rows(Linea - 1)("Total") = Me.TxtMoneda5.Text
            detTransferencias.Rows(Linea - 1)("CodProducto") = TextBox6.Tag
            ' Resetting Linea and EstadoDetalle to 0 makes the next call append instead of
            ' overwriting the same row again.
            Linea = 0
            EstadoDetalle = 0
        Else
            'INGRESANDOs
            Dim nFila = detTransferencias.Rows.Count + 1
            ' nFila is the row count plus one. The new row's Lin is set before Add, and the other
            ' columns are written by index after it.
            Dim Fila As DataRow = detTransferencias.NewRow
            Fila("Lin") = nFila
            ' Rows.Add appends at the end, so the new row sits at index nFila - 1, which the
            ' following assignments rely on.
            detTransferencias.Rows.Add(Fila)
            detTransferencias.Rows(nFila - 1)("Codigo") = TextBox6.Text
            detTransferencias.Rows(nFila - 1)("Descripcion") = TextBox7.Text & vbCrLf & m_mddetalle
            detTransferencias.Rows(nFila - 1)("CantidadBruta") = TxtMoneda33.Text
            detTransferencias.Rows(nFila - 1)("CantidadMinima") = TxtMoneda35.Text
            detTransferencias.Rows(nFila - 1)("CantidadEnvase") = TxtMoneda35.Tag
            detTransferencias.Rows(nFila - 1)("Cantidad") = TxtMoneda3.Text
            detTransferencias.Rows(nFila - 1)("CostoUltimo") = TxtMoneda4.Text
            detTransferencias.Rows(nFila - 1)("CostoPromedio") = TxtMoneda8.Text
            detTransferencias.Rows(nFila - 1)("Total") = TxtMoneda5.Text
            detTransferencias.Rows(nFila - 1)("CodProducto") = TextBox6.Tag
            ' Production handling runs only for the first line of a transfer and only while the
            ' save button is enabled. Later lines leave the flags set by the first line unchanged.
            ' When no branch below matches, no flag is assigned at all.
            If nFila = 1 And cmdGrabar.Enabled Then
                ' Splits on whether either the origin branch (TextBox1.Tag) or the destination
                ' branch (TextBox2.Tag) is a production branch. The Else block further down
                ' handles transfers where neither is.
                If (funcion.Es_sucursalProduccion(CLng(TextBox1.Tag), EmpCodigo) >= 1 Or funcion.Es_sucursalProduccion(CLng(TextBox2.Tag), EmpCodigo) >= 1) Then
                    ' First case: the product is CODPOLLO, TextBox3 is "75" or its Tag is
                    ' codremisionelectronico, Label23 and Label25 hold the same trimmed text, the
                    ' origin is a Recria branch and the destination is a production branch. The
                    ' nested queries look for an open (FECHAFIN IS NULL) and then a finished
                    ' production for lot TextBox10.Tag at the origin branch.
                    If (TextBox6.Tag = CODPOLLO And (TextBox3.Text.Trim() = "75" Or TextBox3.Tag = codremisionelectronico) And Label23.Text.Trim() = Label25.Text.Trim() _
                        And funcion.Es_sucursalRecria(CLng(TextBox1.Tag), EmpCodigo) >= 1 And funcion.Es_sucursalProduccion(CLng(TextBox2.Tag), EmpCodigo) >= 1) Then
                        'Transferencia con destino a produccion en donde el producto es pollos y es de la sucursal de RECRIA. Actualiza produccion de pollos vivos de recria

                        If funcion.Validar_Tabla("P.CODPRODUCCION", "PRODUCCIONPOLLO P " &
                                             "INNER JOIN PRODUCCIONPOLLODETALLE PD ON PD.CODPRODUCCION = P.CODPRODUCCION",
                                             "P.FECHAFIN IS NULL  AND CODSUCLOTE = " & TextBox10.Tag & " AND P.CODSUCURSAL",
                                             TextBox1.Tag, EmpCodigo) = 0 Then

                            'Verifico si la produccion que va a actualizar esta finalizada
                            If funcion.Validar_Tabla("P.CODPRODUCCION", "PRODUCCIONPOLLO P " &
                                             "INNER JOIN PRODUCCIONPOLLODETALLE PD ON PD.CODPRODUCCION = P.CODPRODUCCION",
                                             "P.FECHAFIN IS NOT NULL  AND CODSUCLOTE = " & TextBox10.Tag & " AND P.CODSUCURSAL",
                                             TextBox1.Tag, EmpCodigo) = 0 Then
                                ' Reached when neither an open nor a finished production exists
                                ' for the lot. Every flag is cleared and FlatCheckBox1 is
                                ' unchecked. Like every outcome here, this assigns all seven
                                ' flags, with at most one of them True.
                                MsgBox("NO EXISTE PRODUCCION", MsgBoxStyle.Critical, "Transferencia")
                                FlatCheckBox1.Checked = False
                                FlatCheckBox1.Text = "Sin Producción"
                                iniciarProduccion = False
                                actualizarProduccion = False
                                iniciarProduccionPolloProductos = False
                                ActualizarEntradaInicialPollito = False
                                actualizarProduccionBalanceado = False
                                actualizarProduccionProducto = False
                                actualizarProduccionDevolucion = False
                                TextBox6.Focus()
                                ' The row was already added above, so exiting here keeps it in
                                ' detTransferencias; totals are recomputed before leaving.
                                Call MakeTotales()
                                ' The row added above stays in the grid; only the production flags
                                ' show that it affects nothing.
                                Exit Sub
                            ElseIf funcion.Validar_Tabla("P.CODPRODUCCION", "PRODUCCIONPOLLO P " &
                                             "INNER JOIN PRODUCCIONPOLLODETALLE PD ON PD.CODPRODUCCION = P.CODPRODUCCION",
                                             "P.FECHAFIN IS NOT NULL  AND CODSUCLOTE = " & TextBox10.Tag & " AND P.CODSUCURSAL",
                                             TextBox1.Tag, EmpCodigo) > 0 Then
                                ' A finished production exists, so the user decides. The same
                                ' finished-production query runs again for this ElseIf.
                                If MsgBox("La Producción en esta Sucursal está finalizada. ¿Desea continuar de todas formas?",
                                    MsgBoxStyle.Question + MsgBoxStyle.YesNo, "Iniciar Producción") = MsgBoxResult.Yes Then
                                    ' Yes: only actualizarProduccionProducto is set, so this line
                                    ' will update the finished production.
                                    MsgBox("Este Producto actualizará una Producción FINALIZADA", MsgBoxStyle.Information, "Transferencia")
                                    FlatCheckBox1.Checked = True
                                    FlatCheckBox1.Text = "Actualizar Producción"
                                    actualizarProduccionProducto = True
                                    iniciarProduccion = False
                                    actualizarProduccion = False
                                    iniciarProduccionPolloProductos = False
                                    ActualizarEntradaInicialPollito = False
                                    actualizarProduccionBalanceado = False
                                    actualizarProduccionDevolucion = False
                                Else
                                    ' No: all flags are cleared and the method leaves early, with
                                    ' the row still in the grid.
                                    MsgBox("Este producto NO ACTUALIZARÁ una Producción Finalizada", MsgBoxStyle.Critical, "Iniciar Producción")
                                    iniciarProduccion = False
                                    actualizarProduccion = False
                                    iniciarProduccionPolloProductos = False
                                    ActualizarEntradaInicialPollito = False
                                    actualizarProduccionBalanceado = False
                                    actualizarProduccionProducto = False
                                    actualizarProduccionDevolucion = False
                                    TextBox6.Focus()
                                    Call MakeTotales()
                                    Exit Sub
                                End If
                            End If
                        Else
                            ' An open production exists for the lot, so it is updated through
                            ' actualizarProduccionProducto, the same flag used by the
                            ' finished-production Yes path.
                            MsgBox("Este Producto actualizará un proceso de Producción de Recria", MsgBoxStyle.Information, "Transferencia")
                            FlatCheckBox1.Checked = True
                            FlatCheckBox1.Text = "Actualizar Producción Pollos Recria"
                            actualizarProduccionProducto = True
                            iniciarProduccion = False
                            actualizarProduccion = False
                            iniciarProduccionPolloProductos = False
                            ActualizarEntradaInicialPollito = False
                            actualizarProduccionBalanceado = False
                            actualizarProduccionDevolucion = False
                        End If

                    ElseIf (TextBox6.Tag = CODPOLLO And (TextBox3.Text.Trim() = "75" Or TextBox3.Tag = codremisionelectronico) And Label23.Text.Length = 0 _
                        And Label25.Text.Length > 0 And funcion.Es_sucursalProduccion(CLng(TextBox1.Tag), EmpCodigo) >= 1) Then

                        ' Second case: CODPOLLO with "75" or codremisionelectronico, Label23
                        ' empty, Label25 non-empty, and the origin is a production branch. It runs
                        ' the same open/finished sequence against the PRODUCCIONGALLINA tables for
                        ' lot TextBox10.Tag at the origin, and reports through FlatCheckBox2
                        ' instead of FlatCheckBox1.
                        If funcion.Validar_Tabla("P.CODPRODUCCION", "PRODUCCIONGALLINA P " &
                                                 "INNER JOIN PRODUCCIONGALLINADETALLE PD ON PD.CODPRODUCCION = P.CODPRODUCCION",
                                                 "P.FECHAFIN IS NULL  AND CODSUCLOTE = " & TextBox10.Tag & " AND P.CODSUCURSAL",
                                                 TextBox1.Tag, EmpCodigo) = 0 Then

                            If funcion.Validar_Tabla("P.CODPRODUCCION", "PRODUCCIONGALLINA P " &
                                                 "INNER JOIN PRODUCCIONGALLINADETALLE PD ON PD.CODPRODUCCION = P.CODPRODUCCION",
                                                 "P.FECHAFIN IS NOT NULL  AND CODSUCLOTE = " & TextBox10.Tag & " AND P.CODSUCURSAL",
                                                 TextBox1.Tag, EmpCodigo) = 0 Then
                                ' Neither an open nor a finished hen production exists, so all
                                ' flags are cleared and FlatCheckBox2 is unchecked.
                                MsgBox("NO EXISTE PRODUCCION GALLINA", MsgBoxStyle.Critical, "Transferencia")
                                FlatCheckBox2.Checked = False
                                FlatCheckBox2.Text = "Sin Producción Gallina"
                                iniciarProduccion = False
                                actualizarProduccion = False
                                iniciarProduccionPolloProductos = False
                                ActualizarEntradaInicialPollito = False
                                actualizarProduccionBalanceado = False
                                actualizarProduccionProducto = False
                                actualizarProduccionDevolucion = False
                                TextBox6.Focus()
                                Call MakeTotales()
                                Exit Sub
                            ElseIf funcion.Validar_Tabla("P.CODPRODUCCION", "PRODUCCIONGALLINA P " &
                                                 "INNER JOIN PRODUCCIONGALLINADETALLE PD ON PD.CODPRODUCCION = P.CODPRODUCCION",
                                                 "P.FECHAFIN IS NOT NULL  AND CODSUCLOTE = " & TextBox10.Tag & " AND P.CODSUCURSAL",
                                                 TextBox1.Tag, EmpCodigo) > 0 Then
                                ' A finished hen production exists; a second query of the same
                                ' kind confirms it before asking the user.
                                If MsgBox("La Producción Gallina en esta Sucursal está finalizada. ¿Desea continuar de todas formas?",
                                            MsgBoxStyle.Question + MsgBoxStyle.YesNo, "Iniciar Producción Gallina") = MsgBoxResult.Yes Then
                                    ' Yes: actualizarProduccionProducto alone is set, as in the
                                    ' Recria case.
                                    MsgBox("Este Producto actualizará una Producción Gallina FINALIZADA", MsgBoxStyle.Information, "Transferencia")
                                    FlatCheckBox2.Checked = True
                                    FlatCheckBox2.Text = "Actualizar Producción Gallina"
                                    actualizarProduccionProducto = True
                                    iniciarProduccion = False
                                    actualizarProduccion = False
                                    iniciarProduccionPolloProductos = False
                                    ActualizarEntradaInicialPollito = False
                                    actualizarProduccionBalanceado = False
                                    actualizarProduccionDevolucion = False
                                Else
                                    ' No: all flags are cleared and the method exits after
                                    ' refreshing totals.
                                    MsgBox("Este producto NO ACTUALIZARÁ una Producción Gallina Finalizada", MsgBoxStyle.Critical, "Iniciar Producción")
                                    iniciarProduccion = False
                                    actualizarProduccion = False
                                    iniciarProduccionPolloProductos = False
                                    ActualizarEntradaInicialPollito = False
                                    actualizarProduccionBalanceado = False
                                    actualizarProduccionProducto = False
                                    actualizarProduccionDevolucion = False
                                    TextBox6.Focus()
                                    Call MakeTotales()
                                    Exit Sub
                                End If
                            End If
                        Else
                            ' An open hen production exists, so actualizarProduccionProducto is
                            ' set and FlatCheckBox2 is checked.
                            MsgBox("Este Producto actualizará un proceso de Producción de Gallinas", MsgBoxStyle.Information, "Transferencia")
                            FlatCheckBox2.Checked = True
                            FlatCheckBox2.Text = "Actualizar Producción Gallina"
                            actualizarProduccionProducto = True
                            iniciarProduccion = False
                            actualizarProduccion = False
                            iniciarProduccionPolloProductos = False
                            ActualizarEntradaInicialPollito = False
                            actualizarProduccionBalanceado = False
                            actualizarProduccionDevolucion = False
                        End If

                    ElseIf (TextBox6.Tag <> CODPOLLITO And TextBox6.Tag <> CODPOLLO And TextBox3.Text.Trim() = "TRD" And Label23.Text.Length = 0 _
                        And Label25.Text.Length > 0) Then
                        ' Third case: any product other than CODPOLLITO or CODPOLLO, TextBox3
                        ' "TRD", Label23 empty and Label25 non-empty. Only the open-production
                        ' query runs (no finished-production prompt), on the hen tables for lot
                        ' TextBox10.Tag at the origin. The result is shown on FlatCheckBox1 even
                        ' though the captions mention hens.
                        If funcion.Validar_Tabla("P.CODPRODUCCION", "PRODUCCIONGALLINA P " &
                                                 "INNER JOIN PRODUCCIONGALLINADETALLE PD ON PD.CODPRODUCCION = P.CODPRODUCCION",
                                                 "P.FECHAFIN IS NULL  AND CODSUCLOTE = " & TextBox10.Tag & " AND P.CODSUCURSAL",
                                                 TextBox1.Tag, EmpCodigo) = 0 Then

                            ' No open production means the line affects nothing: all flags are
                            ' cleared and the method exits.
                            MsgBox("Este Producto NO AFECTARA PRODUCCION. No hay Producción en curso", MsgBoxStyle.Critical, "Transferencia")
                            FlatCheckBox1.Checked = False
                            FlatCheckBox1.Text = "Sin Producción Gallina"
                            iniciarProduccion = False
                            actualizarProduccion = False
                            iniciarProduccionPolloProductos = False
                            ActualizarEntradaInicialPollito = False
                            actualizarProduccionBalanceado = False
                            actualizarProduccionProducto = False
                            actualizarProduccionDevolucion = False
                            TextBox6.Focus()
                            Call MakeTotales()
                            Exit Sub
                        Else
                            ' An open production sets actualizarProduccionDevolucion, the only
                            ' case in this production-branch group that uses that flag.
                            MsgBox("Esta Transferencia actualizará un proceso de Producción Gallina", MsgBoxStyle.Information, "Transferencia")
                            FlatCheckBox1.Checked = True
                            FlatCheckBox1.Text = "Actualizar Producción Gallina"
                            actualizarProduccionDevolucion = True
                            iniciarProduccion = False
                            actualizarProduccion = False
                            iniciarProduccionPolloProductos = False
                            ActualizarEntradaInicialPollito = False
                            actualizarProduccionBalanceado = False
                            actualizarProduccionProducto = False
                        End If

                    ElseIf (TextBox6.Tag <> CODPOLLITO And TextBox6.Tag <> CODPOLLO And (TextBox3.Text.Trim() = "75" Or TextBox3.Tag = codremisionelectronico) _
                   And Label25.Text.Length = 0 And Label23.Text.Length > 0) Then
                        ' Fourth case: the mirror of the third. Here TextBox3 is "75" or its Tag
                        ' is codremisionelectronico, Label25 is empty and Label23 is non-empty.
                        ' The check moves to the destination branch (TextBox2.Tag) and lot
                        ' TextBox9.Tag. Instead of rejecting a missing production, it offers to
                        ' start one.
                        If funcion.Validar_Tabla("P.CODPRODUCCION", "PRODUCCIONGALLINA P " &
                                                     "INNER JOIN PRODUCCIONGALLINADETALLE PD ON PD.CODPRODUCCION = P.CODPRODUCCION",
                                                     "P.FECHAFIN IS NULL  AND CODSUCLOTE = " & TextBox9.Tag & " AND P.CODSUCURSAL",
                                                     TextBox2.Tag, EmpCodigo) = 0 Then
                            ' Only an open production is looked for here. Its absence leads to
                            ' this Yes/No prompt rather than to a finished-production check.
                            If MsgBox("No existe producción en Curso. ¿Desea continuar y que este producto inicie una Producción de Gallinas?",
                                                     MsgBoxStyle.Question + MsgBoxStyle.YesNo, "Iniciar Producción Gallina") = MsgBoxResult.Yes Then
                                ' Yes: iniciarProduccionPolloProductos is set so that this line
                                ' starts a hen production, and FlatCheckBox2 is checked.
                                MsgBox("Este Producto iniciará una Producción de Gallinas", MsgBoxStyle.Information, "Transferencia")
                                FlatCheckBox2.Checked = True
                                FlatCheckBox2.Text = "Iniciar Producción Gallina"
                                iniciarProduccionPolloProductos = True
                                iniciarProduccion = False
                                actualizarProduccion = False
                                actualizarProduccionProducto = False
                                actualizarProduccionBalanceado = False
                                actualizarProduccionDevolucion = False
                                ActualizarEntradaInicialPollito = False
                            Else
                                ' No: all flags are cleared, FlatCheckBox2 is unchecked and the
                                ' method exits.
                                MsgBox("Iniciar Producción Gallina CANCELADA", MsgBoxStyle.Critical, "Iniciar Producción Gallina")
                                FlatCheckBox2.Checked = False
                                FlatCheckBox2.Text = "Sin Producción Gallina"
                                iniciarProduccion = False
                                actualizarProduccion = False
                                iniciarProduccionPolloProductos = False
                                ActualizarEntradaInicialPollito = False
                                actualizarProduccionBalanceado = False
                                actualizarProduccionProducto = False
                                actualizarProduccionDevolucion = False
                                TextBox6.Focus()
                                Call MakeTotales()
                                Exit Sub
                            End If
                        Else
                            ' An open production at the destination is updated through
                            ' actualizarProduccionBalanceado.
                            MsgBox("Este producto actualizará un proceso de Producción de Gallina", MsgBoxStyle.Information, "Transferencia")
                            FlatCheckBox2.Checked = True
                            FlatCheckBox2.Text = "Actualizar Producción Gallina"
                            actualizarProduccionBalanceado = True
                            iniciarProduccion = False
                            actualizarProduccion = False
                            iniciarProduccionPolloProductos = False
                            ActualizarEntradaInicialPollito = False
                            actualizarProduccionProducto = False
                            actualizarProduccionDevolucion = False
                        End If

                    End If

                Else
                    ' Neither branch is a production branch. The same "TRD" and
                    ' "75"/codremisionelectronico conditions as the third and fourth cases are
                    ' tested again, but against the PRODUCCIONPOLLO tables and reported only on
                    ' FlatCheckBox1.
                    If (TextBox6.Tag <> CODPOLLITO And TextBox6.Tag <> CODPOLLO And TextBox3.Text.Trim() = "TRD" And Label23.Text.Length = 0 _
                   And Label25.Text.Length > 0) Then
                        ' Open production for lot TextBox10.Tag at the origin branch; a zero
                        ' result means the line will not touch production.
                        If funcion.Validar_Tabla("P.CODPRODUCCION", "PRODUCCIONPOLLO P " &
                                                         "INNER JOIN PRODUCCIONPOLLODETALLE PD ON PD.CODPRODUCCION = P.CODPRODUCCION",
                                                         "P.FECHAFIN IS NULL  AND CODSUCLOTE = " & TextBox10.Tag & " AND P.CODSUCURSAL",
                                                         TextBox1.Tag, EmpCodigo) = 0 Then

                            ' All flags are cleared, the checkbox is unchecked and the method
                            ' exits after refreshing totals.
                            MsgBox("Este Producto NO AFECTARA PRODUCCION. No hay Producción en curso", MsgBoxStyle.Critical, "Transferencia")
                            FlatCheckBox1.Checked = False
                            FlatCheckBox1.Text = "Sin Producción"
                            iniciarProduccion = False
                            actualizarProduccion = False
                            iniciarProduccionPolloProductos = False
                            ActualizarEntradaInicialPollito = False
                            actualizarProduccionBalanceado = False
                            actualizarProduccionProducto = False
                            actualizarProduccionDevolucion = False
                            TextBox6.Focus()
                            Call MakeTotales()
                            Exit Sub
                        Else
                            ' An open production is updated as a return through
                            ' actualizarProduccionDevolucion.
                            MsgBox("Esta Transferencia actualizará un proceso de Producción", MsgBoxStyle.Information, "Transferencia")
                            FlatCheckBox1.Checked = True
                            FlatCheckBox1.Text = "Actualizar Producción"
                            actualizarProduccionDevolucion = True
                            iniciarProduccion = False
                            actualizarProduccion = False
                            iniciarProduccionPolloProductos = False
                            ActualizarEntradaInicialPollito = False
                            actualizarProduccionBalanceado = False
                            actualizarProduccionProducto = False
                        End If

                    ElseIf (TextBox6.Tag <> CODPOLLITO And TextBox6.Tag <> CODPOLLO And (TextBox3.Text.Trim() = "75" Or TextBox3.Tag = codremisionelectronico) _
                   And Label25.Text.Length = 0 And Label23.Text.Length > 0) Then
                        ' Looks for an open production for lot TextBox9.Tag at the destination
                        ' branch (TextBox2.Tag), as in the fourth case.
                        If funcion.Validar_Tabla("P.CODPRODUCCION", "PRODUCCIONPOLLO P " &
                                                     "INNER JOIN PRODUCCIONPOLLODETALLE PD ON PD.CODPRODUCCION = P.CODPRODUCCION",
                                                     "P.FECHAFIN IS NULL  AND CODSUCLOTE = " & TextBox9.Tag & " AND P.CODSUCURSAL",
                                                     TextBox2.Tag, EmpCodigo) = 0 Then
                            ' With no open production, the user chooses whether this line starts
                            ' one.
                            If MsgBox("No existe producción en Curso. ¿Desea continuar y que este producto inicie una Producción?",
                                                     MsgBoxStyle.Question + MsgBoxStyle.YesNo, "Iniciar Producción") = MsgBoxResult.Yes Then
                                ' Yes: iniciarProduccionPolloProductos is the single True flag,
                                ' the same flag the hen variant uses.
                                MsgBox("Este Producto iniciará una Producción", MsgBoxStyle.Information, "Transferencia")
                                FlatCheckBox1.Checked = True
                                FlatCheckBox1.Text = "Iniciar Producción"
                                iniciarProduccionPolloProductos = True
                                iniciarProduccion = False
                                actualizarProduccion = False
                                actualizarProduccionProducto = False
                                actualizarProduccionBalanceado = False
                                actualizarProduccionDevolucion = False
                                ActualizarEntradaInicialPollito = False
                            Else
                                ' No: all flags are cleared and the method exits with the row kept
                                ' in the grid.
                                MsgBox("Iniciar Producción CANCELADA", MsgBoxStyle.Critical, "Iniciar Producción")
                                FlatCheckBox1.Checked = False
                                FlatCheckBox1.Text = "Sin Producción"
                                iniciarProduccion = False
                                actualizarProduccion = False
                                iniciarProduccionPolloProductos = False
                                ActualizarEntradaInicialPollito = False
                                actualizarProduccionBalanceado = False
                                actualizarProduccionProducto = False
                                actualizarProduccionDevolucion = False
                                Me.TextBox6.Focus()
                                Call MakeTotales()
                                Exit Sub
                            End If
                        Else
                            ' An open production at the destination is updated through
                            ' actualizarProduccionBalanceado, as in the fourth case.
                            MsgBox("Este producto actualizará un proceso de Producción", MsgBoxStyle.Information, "Transferencia")
                            FlatCheckBox1.Checked = True
                            FlatCheckBox1.Text = "Actualizar Producción"
                            actualizarProduccionBalanceado = True
                            iniciarProduccion = False
                            actualizarProduccion = False
                            iniciarProduccionPolloProductos = False
                            ActualizarEntradaInicialPollito = False
                            actualizarProduccionProducto = False
                            actualizarProduccionDevolucion = False
                        End If

                    End If
                End If

            End If

        End If
        ' Totals are recomputed here, and before each Exit Sub above.
        Call MakeTotales()

    End Sub


End Class
End Namespace

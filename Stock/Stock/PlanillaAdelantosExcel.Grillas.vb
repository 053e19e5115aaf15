' Manages the advance-payment detail grid of this form: it builds the dtDetalle table and its grid
' style, reacts to clicks on the main grid by setting or clearing one of three payment flags
' (CONCILIAR for bank debit, MINICARGA, GIROS), lets a second grid jump to a matching main row,
' deletes lines and prepares controls for a new line. The click handlers only act while cmdGrabar
' shows "&Grabar Mod.", and they share dtDetalle, the 1-based selected line number linea,
' estadoDetalle and the class-level counter i. MakeTableAdelantosDetalle names the table
' "dtDetalle", which is the MappingName MakeStyleDetalle relies on, and the style's column order
' fixes the grid column numbers the handlers read.
Imports System.Data
Imports System.Data.SqlClient
Imports BD.Funcion
Imports CrystalDecisions.Shared

Namespace Stock
Partial Public Class PlanillaAdelantosExcel
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Class-level loop counter used by both MouseUp handlers, so its value after either loop is
    ''' whatever that loop left behind.
    ''' </summary>
    Dim i As Integer

    ''' <summary>
    ''' Handles a click on the main grid. A click on grid column 1, 2 or 3 (CONCILIAR, minicarga,
    ''' giros in the style order) first passes supplier, client and credit checks and then toggles
    ''' that payment flag under rules that let a row carry at most one flag set through this
    ''' handler. Any click on a row whose sequence is "0" reloads that row's amount, ID and account
    ''' into the edit boxes. ht.Row indexes both the grid and dtDetalle, so grid rows must stay in
    ''' table order.
    ''' </summary>
    Private Sub dgDetalle_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles dgdetalle.MouseUp

        Dim ht As System.Windows.Forms.DataGrid.HitTestInfo
        Dim grid As System.Windows.Forms.DataGrid

        ' Runs on every mouse-up, even outside modify mode, before any other check.
        LimpiarDetalle()

        If Me.cmdGrabar.Text = "&Grabar Mod." Then
            Try
                grid = CType(sender, System.Windows.Forms.DataGrid)
                ht = grid.HitTest(e.X, e.Y)
                dgdetalle.Select(ht.Row)

                Dim col As Integer = ht.Column

                ' Grid column 4 is codsecuencia; "0" means no sequence has been generated for the
                ' row yet, and any other value lands in the message at the end.
                If dgdetalle.Item(ht.Row, 4) = "0" Then

                    ' The row's agecod is passed as the lookup key, and the result is compared
                    ' with "0" below, which the checks treat as no supplier linked to that agent
                    ' code.
                    Dim ProveedorNumero As String = Principal.funcion.Descripcion_Tabla("CODPROVEEDOR", "PROVEEDOR", _
                                      "NUMEROTOL", dtDetalle.Rows(ht.Row).Item("agecod"), Principal.EmpCodigo)


                    Dim ClienteDefecto As String

                    ' These checks guard only the three payment columns; clicks on other columns
                    ' skip them and go straight to loading the edit boxes.
                    If col = 1 Or col = 2 Or col = 3 Then
                        If ProveedorNumero <> "0" Then
                            ClienteDefecto = Principal.funcion.Descripcion_Tabla("CODCLIENTE", "CLIENTES", "CODPROVEEDOR", ProveedorNumero, Principal.EmpCodigo)
                            If ClienteDefecto <> "0" Then
                                ' The row's Adelanto string is passed as-is with the supplier
                                ' number; a False result stops the click before any flag changes.
                                If ImportarExtractoCuenta.VerificarSaldoCliente(ProveedorNumero, dtDetalle.Rows(ht.Row).Item("Adelanto"), Principal.EmpCodigo) = False Then
                                    Mensajes("NO PUEDE AUTORIZAR... HA SUPERADO SU LIMITE DE CREDITO!!!")
                                    Exit Sub
                                End If
                            Else
                                Mensajes("NO PUEDE AUTORIZAR... NO EXISTE UN CLIENTE ASOCIADO A ESTE PROVEEDOR!!!")
                                Exit Sub
                            End If
                        Else
                            Mensajes("NO PUEDE AUTORIZAR... NO EXISTE UN PROVEEDOR REALACIONADO AL NUMERO PDA!!!")
                            Exit Sub
                        End If
                    End If

                    ' Column names are used here in upper case while the table defines them in
                    ' lower case; DataTable lookups fall back to a case-insensitive match, so both
                    ' refer to the same columns.
                    If col = 1 Then ' Columna Pago por => CONCILIAR

                        ' A bank debit needs an account in interb; both an empty string and "0"
                        ' count as no account.
                        If dtDetalle.Rows(ht.Row).Item("INTERB") <> "" And dtDetalle.Rows(ht.Row).Item("INTERB") <> "0" Then

                            ' CONCILIAR is set only when no other payment method is set; clearing
                            ' it asks the user for confirmation first, and a No leaves it set.
                            If dtDetalle.Rows(ht.Row).Item("CONCILIAR") = False And col = 1 And dtDetalle.Rows(ht.Row).Item("GIROS") = False And dtDetalle.Rows(ht.Row).Item("MINICARGA") = False Then
                                dtDetalle.Rows(ht.Row).Item("CONCILIAR") = True
                                dtDetalle.Rows(ht.Row).Item("ModificoUsuario") = "SI"
                            ElseIf dtDetalle.Rows(ht.Row).Item("CONCILIAR") = True And col = 1 And dtDetalle.Rows(ht.Row).Item("GIROS") = False And dtDetalle.Rows(ht.Row).Item("MINICARGA") = False Then

                                If (MsgBox("Desea desmarcar esta fila del detalle?", MsgBoxStyle.YesNo + MsgBoxStyle.Question, "Comisiones") = MsgBoxResult.Yes) Then
                                    dtDetalle.Rows(ht.Row).Item("CONCILIAR") = False
                                    dtDetalle.Rows(ht.Row).Item("ModificoUsuario") = "SI"
                                End If
                            End If

                        Else
                            Mensajes("NO PUEDE AUTORIZAR... NO TIENE CUENTA BANCARIA!!!")
                        End If

                    End If

                    ' Exit Try serves as an early return from this chain of rules, so the first
                    ' matching refusal stops the remaining toggles; the Catch rethrows, so the
                    ' outer handler shows the error.
                    Try
                        ' Reached after the column-1 block, so it fires when that click left
                        ' CONCILIAR unset because giros or minicarga already held the row.
                        If dtDetalle.Rows(ht.Row).Item("CONCILIAR") = False And col = 1 And (dtDetalle.Rows(ht.Row).Item("GIROS") = True Or dtDetalle.Rows(ht.Row).Item("MINICARGA") = True) Then
                            Mensajes("NO PUEDE AUTORIZAR....YA SE AUTORIZO POR OTRA FORMA DE PAGO!!!")
                            Exit Try
                        End If

                        If dtDetalle.Rows(ht.Row).Item("CONCILIAR") = True And col = 2 Then
                            Mensajes("NO PUEDE AUTORIZAR PAGO POR MINICARGA....YA SE AUTORIZO PAGO POR DEBITO BANCARIO!!!")
                            Exit Try
                        End If

                        If dtDetalle.Rows(ht.Row).Item("CONCILIAR") = True And col = 3 Then
                            Mensajes("NO PUEDE AUTORIZAR PAGO POR GIROS....YA SE AUTORIZO PAGO POR DEBITO BANCARIO!!!")
                            Exit Try
                        End If

                        If dtDetalle.Rows(ht.Row).Item("CONCILIAR") = False And dtDetalle.Rows(ht.Row).Item("GIROS") = True And col = 2 Then
                            Mensajes("NO PUEDE AUTORIZAR PAGO POR MINICARGA....YA SE AUTORIZO PAGO POR GIROS!!!")
                            Exit Try
                        End If

                        If dtDetalle.Rows(ht.Row).Item("MINICARGA") = True And dtDetalle.Rows(ht.Row).Item("GIROS") = False And col = 3 Then
                            Mensajes("NO PUEDE AUTORIZAR PAGO POR GIROS....YA SE AUTORIZO PAGO POR MINICARGA!!!")
                            Exit Try
                        End If

                        ' A payment method is refused when its phone column is empty or "0", the
                        ' same emptiness rule used for interb.
                        If col = 2 And (dtDetalle.Rows(ht.Row).Item("CELMINI") = "0" Or dtDetalle.Rows(ht.Row).Item("CELMINI") = "") Then
                            Mensajes("NO PUEDE AUTORIZAR PAGO....NO POSEE NUMERO PARA MINICARGA!!!")
                            Exit Try
                        End If

                        If col = 3 And (dtDetalle.Rows(ht.Row).Item("CELGIRO") = "0" Or dtDetalle.Rows(ht.Row).Item("CELGIRO") = "") Then
                            Mensajes("NO PUEDE AUTORIZAR PAGO....NO POSEE NUMERO PARA GIROS!!!")
                            Exit Try
                        End If

                        ' Toggles MINICARGA. It is set only when no flag is set and cleared only
                        ' when it is the sole flag, so a row with every flag False becomes
                        ' MINICARGA True on one click on column 2 and False again on the next.
                        If col = 2 And dtDetalle.Rows(ht.Row).Item("CELMINI") <> "0" And dtDetalle.Rows(ht.Row).Item("CELMINI") <> "" And dtDetalle.Rows(ht.Row).Item("CONCILIAR") = False And dtDetalle.Rows(ht.Row).Item("GIROS") = False And dtDetalle.Rows(ht.Row).Item("MINICARGA") = False Then
                            dtDetalle.Rows(ht.Row).Item("MINICARGA") = True
                            dtDetalle.Rows(ht.Row).Item("ModificoUsuario") = "SI"
                        ElseIf col = 2 And dtDetalle.Rows(ht.Row).Item("CELMINI") <> "0" And dtDetalle.Rows(ht.Row).Item("CELMINI") <> "" And dtDetalle.Rows(ht.Row).Item("CONCILIAR") = False And dtDetalle.Rows(ht.Row).Item("GIROS") = False And dtDetalle.Rows(ht.Row).Item("MINICARGA") = True Then
                            dtDetalle.Rows(ht.Row).Item("MINICARGA") = False
                            dtDetalle.Rows(ht.Row).Item("ModificoUsuario") = "SI"
                        End If

                        ' Same toggle for GIROS on column 3, requiring CELGIRO and no other flag.
                        If col = 3 And dtDetalle.Rows(ht.Row).Item("CELGIRO") <> "0" And dtDetalle.Rows(ht.Row).Item("CELGIRO") <> "" And dtDetalle.Rows(ht.Row).Item("CONCILIAR") = False And dtDetalle.Rows(ht.Row).Item("MINICARGA") = False And dtDetalle.Rows(ht.Row).Item("GIROS") = False Then
                            dtDetalle.Rows(ht.Row).Item("GIROS") = True
                            dtDetalle.Rows(ht.Row).Item("ModificoUsuario") = "SI"
                        ElseIf col = 3 And dtDetalle.Rows(ht.Row).Item("CELGIRO") <> "0" And dtDetalle.Rows(ht.Row).Item("CELGIRO") <> "" And dtDetalle.Rows(ht.Row).Item("CONCILIAR") = False And dtDetalle.Rows(ht.Row).Item("MINICARGA") = False And dtDetalle.Rows(ht.Row).Item("GIROS") = True Then
                            dtDetalle.Rows(ht.Row).Item("GIROS") = False
                            dtDetalle.Rows(ht.Row).Item("ModificoUsuario") = "SI"
                        End If
                    Catch ex As Exception
                        Throw
                    End Try

                    ' Grid selection serves as the visual marker for flagged rows: every row with
                    ' any payment flag is selected and all others are unselected, which can
                    ' unselect the clicked row.
                    For i = 0 To dtDetalle.Rows.Count - 1
                        If dtDetalle.Rows(i).Item("CONCILIAR") = True Or dtDetalle.Rows(i).Item("GIROS") = True Or dtDetalle.Rows(i).Item("MINICARGA") = True Then
                            dgdetalle.Select(i)
                        Else
                            dgdetalle.UnSelect(i)
                        End If
                    Next

                    Me.linea = ht.Row + 1
                    Me.estadoDetalle = 2

                    ' Grid indices follow the style, not the table: grid 13 is Adelanto, 6 is
                    ' cedula and 7 is interb.
                    TxtMoneda1.Text = dgdetalle.Item(ht.Row, 13)
                    TextBox4.Text = dgdetalle.Item(ht.Row, 6)
                    TextBox5.Text = dgdetalle.Item(ht.Row, 7)

                    ' Reselects the clicked row in case the loop above unselected it because it
                    ' has no flag.
                    dgdetalle.Select(ht.Row)
                    TxtMoneda1.Focus()
                Else
                    Mensajes("NO PUEDE MODIFICAR... YA FUE GENERADO SEGUN SECUENCIA !!!")
                End If
            Catch ex As Exception
                ' Any error, including one rethrown from the inner block, is shown as a message
                ' box and leaves the row as it was at that point.
                MsgBox(ex.ToString)
            End Try
        End If
    End Sub

    ''' <summary>
    ''' Takes the value in grid column 2 of the second grid, finds the first dtDetalle row whose
    ''' Comprobante matches it after trimming, selects that row in the main grid and stores its
    ''' 1-based position in linea; with no match nothing else changes.
    ''' </summary>
    Private Sub dgDetalle2_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles DgDetalle2.MouseUp
        Dim Numero As String
        Dim ht As System.Windows.Forms.DataGrid.HitTestInfo
        Dim grid As System.Windows.Forms.DataGrid
        If Me.cmdGrabar.Text = "&Grabar Mod." Then
            Try
                grid = CType(sender, System.Windows.Forms.DataGrid)
                ht = grid.HitTest(e.X, e.Y)
                Numero = DgDetalle2.Item(ht.Row, 2)
                DgDetalle2.Select(ht.Row)
                ' Counts from 1 so that i already equals the 1-based line number stored in linea,
                ' reading the row at i - 1.
                For i = 1 To dtDetalle.Rows.Count
                    ' Both sides are trimmed before comparing, so surrounding spaces in either
                    ' value don't prevent a match.
                    If LTrim(Numero.Trim) = LTrim(dtDetalle.Rows(i - 1).Item("Comprobante")).Trim Then
                        dgdetalle.Select(i - 1)
                        linea = i
                        Exit Sub
                    End If
                Next
            Catch ex As Exception
                MsgBox(ex.ToString)
            End Try
        End If
    End Sub

    ''' <summary>
    ''' Creates the empty detail table whose name must stay "dtDetalle" so the grid style maps to
    ''' it. The table column order differs from the grid's because Codoperacion and ModificoUsuario
    ''' are not styled: Adelanto is table column 14 but grid column 13.
    ''' </summary>
    Private Sub MakeTableAdelantosDetalle()
        dtDetalle = New DataTable("dtDetalle")

        Dim column0 As New DataColumn("Lin", Type.GetType("System.Int64"))
        ' The three Boolean columns hold the payment flags; the click handler compares them
        ' directly with True and False, so they are expected to hold a value rather than DBNull.
        Dim column10 As New DataColumn("CONCILIAR", Type.GetType("System.Boolean"))
        Dim column20 As New DataColumn("minicarga", Type.GetType("System.Boolean"))
        Dim column21 As New DataColumn("giros", Type.GetType("System.Boolean"))
        Dim column2 As New DataColumn("codsecuencia", Type.GetType("System.String"))
        Dim column1 As New DataColumn("Codoperacion", Type.GetType("System.String"))
        Dim column3 As New DataColumn("agecod", Type.GetType("System.String"))
        Dim column4 As New DataColumn("cedula", Type.GetType("System.String"))
        Dim column5 As New DataColumn("interb", Type.GetType("System.String"))
        Dim column6 As New DataColumn("zona", Type.GetType("System.String"))
        Dim column7 As New DataColumn("deszona", Type.GetType("System.String"))
        Dim column8 As New DataColumn("celmini", Type.GetType("System.String"))
        Dim column81 As New DataColumn("celgiro", Type.GetType("System.String"))
        Dim column9 As New DataColumn("agente", Type.GetType("System.String"))
        ' Stored as text and passed unconverted to the credit check.
        Dim column11 As New DataColumn("Adelanto", Type.GetType("System.String"))
        Dim column12 As New DataColumn("fechaAdelanto", Type.GetType("System.String"))
        Dim column13 As New DataColumn("anho", Type.GetType("System.String"))
        Dim column14 As New DataColumn("mes", Type.GetType("System.String"))
        Dim column15 As New DataColumn("activo", Type.GetType("System.String"))
        ' Set to "SI" by the click handler on every flag change.
        Dim column16 As New DataColumn("ModificoUsuario", Type.GetType("System.String"))
        Dim column17 As New DataColumn("preferencia", Type.GetType("System.String"))

        dtDetalle.Columns.Add(column0)
        dtDetalle.Columns.Add(column10)
        dtDetalle.Columns.Add(column20)
        dtDetalle.Columns.Add(column21)
        dtDetalle.Columns.Add(column2)
        dtDetalle.Columns.Add(column1)
        dtDetalle.Columns.Add(column3)
        dtDetalle.Columns.Add(column4)
        dtDetalle.Columns.Add(column5)
        dtDetalle.Columns.Add(column6)
        dtDetalle.Columns.Add(column7)
        dtDetalle.Columns.Add(column8)
        dtDetalle.Columns.Add(column81)
        dtDetalle.Columns.Add(column9)
        dtDetalle.Columns.Add(column11)
        dtDetalle.Columns.Add(column12)
        dtDetalle.Columns.Add(column13)
        dtDetalle.Columns.Add(column14)
        dtDetalle.Columns.Add(column15)
        dtDetalle.Columns.Add(column16)
        dtDetalle.Columns.Add(column17)
    End Sub

    ''' <summary>
    ''' Builds the grid style that shows dtDetalle. The order in which column styles are added
    ''' defines the grid column numbers the click handlers read (1 to 3 are the flags, 4 the
    ''' sequence, 6 cedula, 7 account, 13 amount). Everything is read-only, so values change only
    ''' through code.
    ''' </summary>
    Private Sub MakeStyleDetalle()
        Dim newTableStyle As New DataGridTableStyle

        newTableStyle.MappingName = "dtDetalle"
        newTableStyle.AlternatingBackColor = Color.Wheat
        newTableStyle.AllowSorting = False
        newTableStyle.ReadOnly = True : ' No permite modificar

        '--------------------------------------------------------------------------------------

        Dim newcolumnstyle0 As New DataGridTextBoxColumn
        newcolumnstyle0.MappingName = "Lin"
        newcolumnstyle0.HeaderText = "Linea"
        newcolumnstyle0.Width = 40
        newTableStyle.GridColumnStyles.Add(newcolumnstyle0)

        ' The Boolean columns are read-only so the grid never flips a checkbox by itself; flags
        ' change only through the MouseUp rules.
        Dim column0 As New DataGridBoolColumn
        column0.MappingName = "CONCILIAR"
        column0.HeaderText = "Estado"
        column0.Width = 40

        'La columna de estado queda centrada en la grilla
        column0.Alignment = HorizontalAlignment.Center
        column0.ReadOnly = True ' No permite modificar el estado de la comision
        newTableStyle.GridColumnStyles.Add(column0)

        column0 = New DataGridBoolColumn
        column0.MappingName = "minicarga"
        column0.HeaderText = "Mini"
        column0.Width = 40

        column0.Alignment = HorizontalAlignment.Center
        column0.ReadOnly = True ' No permite modificar el estado de la comision
        newTableStyle.GridColumnStyles.Add(column0)

        column0 = New DataGridBoolColumn
        column0.MappingName = "giros"
        column0.HeaderText = "Giros"
        column0.Width = 40

        column0.Alignment = HorizontalAlignment.Center

        column0.ReadOnly = True ' No permite modificar el estado de la comision
        newTableStyle.GridColumnStyles.Add(column0)
        '----------------------------------------------------

        Dim newcolumnstyle As New DataGridTextBoxColumn
        newcolumnstyle.MappingName = "codsecuencia"
        newcolumnstyle.HeaderText = "Sec.generada"
        newcolumnstyle.Width = 60
        newcolumnstyle.ReadOnly = True
        newTableStyle.GridColumnStyles.Add(newcolumnstyle)

        newcolumnstyle = New DataGridTextBoxColumn
        newcolumnstyle.MappingName = "agecod"
        newcolumnstyle.HeaderText = "Agente PDA"
        newcolumnstyle.Width = 80
        newcolumnstyle.ReadOnly = True
        newTableStyle.GridColumnStyles.Add(newcolumnstyle)

        newcolumnstyle = New DataGridTextBoxColumn
        newcolumnstyle.MappingName = "cedula"
        newcolumnstyle.HeaderText = "Cedula"
        newcolumnstyle.Width = 80
        newcolumnstyle.ReadOnly = True
        newTableStyle.GridColumnStyles.Add(newcolumnstyle)

        newcolumnstyle = New DataGridTextBoxColumn
        newcolumnstyle.MappingName = "interb"
        newcolumnstyle.HeaderText = "Cuenta"
        newcolumnstyle.Width = 80
        newcolumnstyle.ReadOnly = True
        newTableStyle.GridColumnStyles.Add(newcolumnstyle)


        ' AGREGANDO COLUMNAS...
        newcolumnstyle = New DataGridTextBoxColumn
        newcolumnstyle.MappingName = "zona"
        newcolumnstyle.HeaderText = "Zona"
        newcolumnstyle.Width = 80
        newcolumnstyle.ReadOnly = True
        newTableStyle.GridColumnStyles.Add(newcolumnstyle)

        ' AGREGANDO COLUMNAS...
        newcolumnstyle = New DataGridTextBoxColumn
        newcolumnstyle.MappingName = "deszona"
        newcolumnstyle.HeaderText = "Zona"
        newcolumnstyle.Width = 180
        newcolumnstyle.ReadOnly = True
        newTableStyle.GridColumnStyles.Add(newcolumnstyle)

        ' AGREGANDO COLUMNAS...
        newcolumnstyle = New DataGridTextBoxColumn
        newcolumnstyle.MappingName = "celmini"
        newcolumnstyle.HeaderText = "Cel Minicarga"
        newcolumnstyle.Width = 80
        newcolumnstyle.ReadOnly = True
        newTableStyle.GridColumnStyles.Add(newcolumnstyle)

        ' AGREGANDO COLUMNAS...
        newcolumnstyle = New DataGridTextBoxColumn
        newcolumnstyle.MappingName = "celgiro"
        newcolumnstyle.HeaderText = "Cel Giros"
        newcolumnstyle.Width = 80
        newcolumnstyle.ReadOnly = True
        newTableStyle.GridColumnStyles.Add(newcolumnstyle)

        ' AGREGANDO COLUMNAS...
        newcolumnstyle = New DataGridTextBoxColumn
        newcolumnstyle.MappingName = "agente"
        newcolumnstyle.HeaderText = "Agente"
        newcolumnstyle.Width = 250
        newcolumnstyle.ReadOnly = True
        newTableStyle.GridColumnStyles.Add(newcolumnstyle)

        ' AGREGANDO COLUMNAS...
        newcolumnstyle = New DataGridTextBoxColumn
        newcolumnstyle.MappingName = "Adelanto"
        newcolumnstyle.HeaderText = "Adelanto"
        newcolumnstyle.Width = 100
        newcolumnstyle.ReadOnly = True
        newTableStyle.GridColumnStyles.Add(newcolumnstyle)

        ' AGREGANDO COLUMNAS...
        newcolumnstyle = New DataGridTextBoxColumn
        newcolumnstyle.MappingName = "fechaAdelanto"
        newcolumnstyle.HeaderText = "Fecha "
        newcolumnstyle.Width = 100
        newcolumnstyle.ReadOnly = True
        newTableStyle.GridColumnStyles.Add(newcolumnstyle)

        ' AGREGANDO COLUMNAS...
        newcolumnstyle = New DataGridTextBoxColumn
        newcolumnstyle.MappingName = "anho"
        newcolumnstyle.HeaderText = "Anho"
        newcolumnstyle.Width = 60
        newcolumnstyle.ReadOnly = True
        newTableStyle.GridColumnStyles.Add(newcolumnstyle)

        ' AGREGANDO COLUMNAS...
        newcolumnstyle = New DataGridTextBoxColumn
        newcolumnstyle.MappingName = "mes"
        newcolumnstyle.HeaderText = "Mes"
        newcolumnstyle.Width = 30
        newcolumnstyle.ReadOnly = True
        newTableStyle.GridColumnStyles.Add(newcolumnstyle)

        ' AGREGANDO COLUMNAS...
        newcolumnstyle = New DataGridTextBoxColumn
        newcolumnstyle.MappingName = "activo"
        newcolumnstyle.HeaderText = "Activo"
        ' Width 0 hides activo while it still takes grid index 17, so later indices don't shift.
        newcolumnstyle.Width = 0
        newcolumnstyle.ReadOnly = True
        newTableStyle.GridColumnStyles.Add(newcolumnstyle)

        ' AGREGANDO COLUMNAS...
        newcolumnstyle = New DataGridTextBoxColumn
        newcolumnstyle.MappingName = "preferencia"
        newcolumnstyle.HeaderText = "Preferencia de Pago"
        newcolumnstyle.Width = 150
        newcolumnstyle.ReadOnly = True
        newTableStyle.GridColumnStyles.Add(newcolumnstyle)

        'Changes the color of the selected rows.
        newTableStyle.SelectionBackColor = Color.LightCoral
        newTableStyle.PreferredRowHeight = 25
        ''Adiciona el estilo al datgrid
        dgdetalle.ReadOnly = True
        ' Old styles are cleared first so that repeated calls, such as the one in EliminarLinea,
        ' don't add a second style with the same mapping name.
        dgdetalle.TableStyles.Clear()
        dgdetalle.TableStyles.Add(newTableStyle)
        dgdetalle.AllowSorting = True

    End Sub

    ''' <summary>
    ''' Deletes the table row at linea - 1 after confirmation, renumbers Lin and rebinds the grid.
    ''' For example, linea 3 removes table row 2. When linea is 0 the index is -1, the delete throws
    ''' and the user is asked to pick a line.
    ''' </summary>
    Private Sub EliminarLinea()
        Dim row As Integer
        Dim dgrow As Integer
        Dim dsDetalle As DataSet

        If Me.linea >= 0 Then
            If (MsgBox("Desea eliminar esta fila del detalle?", MsgBoxStyle.YesNo + MsgBoxStyle.Question, "Adelantos por Comisiones") = MsgBoxResult.Yes) Then

                dsDetalle = New DataSet

                row = Me.linea - 1

                ' Reset so that a second call without a new selection falls into the pick-a-line
                ' message instead of deleting another row.
                Me.linea = 0

                Try
                    dtDetalle.Rows(row).Delete()
                Catch ex As Exception
                    Mensajes("Seleccione una Linea!")
                End Try


                ' Cleared after a delete attempt; the click handler sets it to 2 when a row is
                ' loaded.
                Me.estadoDetalle = 0

                For dgrow = 0 To dtDetalle.Rows.Count - 1
                    dtDetalle.Rows(dgrow).Item("Lin") = dgrow + 1
                Next

            Else
                ' On No, the current row is just unselected.
                dgdetalle.UnSelect(dgdetalle.CurrentRowIndex)
            End If
        End If

        ' The style is rebuilt and rebound each time; a non-empty table moves the current cell to
        ' the last row, and an empty one leaves the grid with no style and no data source.
        MakeStyleDetalle()
        If dtDetalle.Rows.Count <> 0 Then
            dgdetalle.DataSource = dtDetalle
            Dim LastRow As Integer = dtDetalle.Rows.Count - 1
            Dim SelectedCell As New DataGridCell(LastRow, 0)
            dgdetalle.CurrentCell = SelectedCell
        Else
            dgdetalle.TableStyles.Clear()
            dgdetalle.DataSource = Nothing
        End If
    End Sub

    ''' <summary>
    ''' Brings the first variants of the dump and delete controls in front of the second ones, then
    ''' focuses the first detail box when saving is enabled or the New button otherwise.
    ''' </summary>
    Sub AgregarNuevoDetalle()

        ' mostrar volcar y borrar del dtgrid 1
        Volcar1.BringToFront()
        Volcar2.SendToBack()
        Borrar1.BringToFront()
        Borrar2.SendToBack()
        ' detalle
        If Me.cmdGrabar.Enabled Then
            TextBox2.Focus()
        Else
            Me.cmdNuevo.Focus()
        End If
    End Sub

End Class
End Namespace

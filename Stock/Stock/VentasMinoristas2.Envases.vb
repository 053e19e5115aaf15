' Manages the container (envase) lines attached to the detail lines of a retail sale, kept in the
' in-memory DataTable dtEnvase. Each row is keyed by Lin and CodProducto: when a detail line is
' being edited (EstadoDetalle = 2) Lin is Me.Linea, otherwise it is detVentas.Rows.Count + 1, and
' adding, duplicate checks, grid filtering and totals all use this same rule. MostrarEnvase opens
' Panel3 for a product, AgregarEnvase validates and stores rows through MakeDataSetEnvase, and
' CargarLineaEnvase and EliminarEnvase act on the view row at Linea_9. EstadoDetalle9 = 2 means an
' existing container row is being edited. cmdAceptarEnvase_Click subtracts the container total
' from the gross weight, checks the average weight and then adds the detail line.
Imports System.Data.SqlClient
Imports System.ComponentModel

Namespace Stock
Partial Public Class VentasMinoristas2
    Inherits System.Windows.Forms.Form

#Region "Envase"
    ''' <summary>
    ''' Rebuilds dtEnvase from the stored containers of the document whose number is in TextBox1
    ''' (Val of empty text gives 0). Each source row first passes through the entry controls, so the
    ''' strings stored in the table are the text those controls show after TextoSQL. Lin is taken
    ''' from LINEANUMERO.
    ''' </summary>
    Public Sub CargarEnvase()
        Dim i As Integer
        ' Clearing first makes a repeated load replace the rows rather than append to them.
        dtEnvase.Rows.Clear()
        Dim DtsVen As DataTable = sentVentas.DsRecorrerEnvase(Val(TextBox1.Text))
        LimpiarEnvase()
        Try

            For i = 0 To DtsVen.Rows.Count - 1
                TextBox13.Tag = DtsVen.Rows(i)("CODPRODUCTO")
                TextBox19.Tag = DtsVen.Rows(i)("CODENVASE")
                TextBox19.Text = DtsVen.Rows(i)("NUMENVASE")
                Label39.Text = DtsVen.Rows(i)("DESENVASE")
                TxtMoneda26.TextoSQL(CDec(DtsVen.Rows(i)("PESO")))
                TxtMoneda28.TextoSQL(CDec(DtsVen.Rows(i)("CANTIDAD")))
                TxtMoneda30.TextoSQL(CDec(DtsVen.Rows(i)("SUBTOTAL")))
                Me.dtEnvase.Rows.Add(Me.dtEnvase.NewRow)
                dtEnvase.Rows(dtEnvase.Rows.Count - 1)("Lin") = DtsVen.Rows(i)("LINEANUMERO")
                dtEnvase.Rows(dtEnvase.Rows.Count - 1)("CodProducto") = TextBox13.Tag
                dtEnvase.Rows(dtEnvase.Rows.Count - 1)("CodEnvase") = TextBox19.Tag
                dtEnvase.Rows(dtEnvase.Rows.Count - 1)("NumEnvase") = CStr(TextBox19.Text)
                dtEnvase.Rows(dtEnvase.Rows.Count - 1)("Envase") = CStr(Label39.Text)
                dtEnvase.Rows(dtEnvase.Rows.Count - 1)("Cantidad") = CStr(TxtMoneda28.Text)
                dtEnvase.Rows(dtEnvase.Rows.Count - 1)("Peso") = CStr(TxtMoneda26.Text)
                dtEnvase.Rows(dtEnvase.Rows.Count - 1)("SubTotal") = CStr(TxtMoneda30.Text)
                ' Both flags are looked up per container code and stored in the row; ResumenEnvase
                ' and cmdAceptarEnvase_Click later test ControlarPeso for 1.
                dtEnvase.Rows(dtEnvase.Rows.Count - 1)("ControlarPeso") = funcion.Validar_Tabla("CONTROLARPESO", "ENVASE", "CODENVASE", TextBox19.Tag, EmpCodigo)
                dtEnvase.Rows(dtEnvase.Rows.Count - 1)("ControlarStock") = funcion.Validar_Tabla("CONTROLARSTOCK", "ENVASE", "CODENVASE", TextBox19.Tag, EmpCodigo)
                ' Resets the entry fields and TextBox19.Tag to 0 after each copy, so the last
                ' loaded row is not left in the editor.
                AgregarNuevoEnvase()
            Next
        Catch ex As Exception
            MsgBox(ex.ToString)
        Finally
            ' Runs in Finally so the grid is styled even when a row fails; the failure ends the
            ' loop at that row, and rows already copied stay.
            MakeDataStyleEnvase()
        End Try
        ResumenEnvase()
    End Sub

    ''' <summary>
    ''' Defines the dtEnvase schema, which must exist before any other method here runs. Lin and
    ''' CodProducto are Long, so filters and comparisons against them are numeric. Cantidad, Peso
    ''' and SubTotal are strings that are later converted with CDec, so they must hold text CDec can
    ''' parse.
    ''' </summary>
    Private Sub MakeTableEnvase()
        Me.dtEnvase = New DataTable("dtEnvase")
        Dim dtLin As DataColumn = New DataColumn("Lin", GetType(Long))
        Dim dtCodProducto As DataColumn = New DataColumn("CodProducto", GetType(Long))
        Dim dtCodEnvase As DataColumn = New DataColumn("CodEnvase", GetType(String))
        Dim dtNumEnvase As DataColumn = New DataColumn("NumEnvase", GetType(String))
        Dim dtEnv As DataColumn = New DataColumn("Envase", GetType(String))
        Dim dtCant As DataColumn = New DataColumn("Cantidad", GetType(String))
        Dim dtPeso As DataColumn = New DataColumn("Peso", GetType(String))
        Dim dtSub As DataColumn = New DataColumn("SubTotal", GetType(String))
        Dim dtCntrlPeso As DataColumn = New DataColumn("ControlarPeso", GetType(String))
        Dim dtCntrlStock As DataColumn = New DataColumn("ControlarStock", GetType(String))

        Me.dtEnvase.Columns.Add(dtLin)
        Me.dtEnvase.Columns.Add(dtCodProducto)
        Me.dtEnvase.Columns.Add(dtCodEnvase)
        Me.dtEnvase.Columns.Add(dtNumEnvase)
        Me.dtEnvase.Columns.Add(dtEnv)
        Me.dtEnvase.Columns.Add(dtCant)
        Me.dtEnvase.Columns.Add(dtPeso)
        Me.dtEnvase.Columns.Add(dtSub)

        Me.dtEnvase.Columns.Add(dtCntrlPeso)
        Me.dtEnvase.Columns.Add(dtCntrlStock)

    End Sub
    ''' <summary>
    ''' With EstadoDetalle9 = 2 it overwrites the row at index Linea_9 of the filtered DefaultView,
    ''' so Linea_9 counts visible rows only; otherwise it appends a row keyed to the current line.
    ''' In both cases the line total is recalculated afterwards.
    ''' </summary>
    Private Sub MakeDataSetEnvase()
        If EstadoDetalle9 = 2 Then
            Dim filaEnvase As DataRow = dtEnvase.DefaultView(Linea_9).Row
            filaEnvase("CodProducto") = TextBox13.Tag
            filaEnvase("CodEnvase") = TextBox19.Tag
            filaEnvase("NumEnvase") = CStr(TextBox19.Text)
            filaEnvase("Envase") = CStr(Label39.Text)
            filaEnvase("Cantidad") = CStr(TxtMoneda28.Text)
            filaEnvase("Peso") = CStr(TxtMoneda26.Text)
            filaEnvase("SubTotal") = CStr(TxtMoneda30.Text)
            filaEnvase("ControlarPeso") = funcion.Validar_Tabla("CONTROLARPESO", "ENVASE", "CODENVASE", TextBox19.Tag, EmpCodigo)
            filaEnvase("ControlarStock") = funcion.Validar_Tabla("CONTROLARSTOCK", "ENVASE", "CODENVASE", TextBox19.Tag, EmpCodigo)
            ' Ends edit mode so the next AgregarEnvase appends a row instead of overwriting this
            ' one.
            Linea_9 = -1
            EstadoDetalle9 = 0
        Else
            Me.dtEnvase.Rows.Add(Me.dtEnvase.NewRow)

            ' Example: with 3 rows in detVentas and no line being edited, the new container gets
            ' Lin = 4, one past the existing detail rows.
            If Me.EstadoDetalle = 2 Then
                dtEnvase.Rows(dtEnvase.Rows.Count - 1)("Lin") = Me.Linea
            Else
                dtEnvase.Rows(dtEnvase.Rows.Count - 1)("Lin") = detVentas.Rows.Count + 1
            End If
            dtEnvase.Rows(dtEnvase.Rows.Count - 1)("CodProducto") = TextBox13.Tag
            dtEnvase.Rows(dtEnvase.Rows.Count - 1)("CodEnvase") = TextBox19.Tag
            dtEnvase.Rows(dtEnvase.Rows.Count - 1)("NumEnvase") = CStr(TextBox19.Text)
            dtEnvase.Rows(dtEnvase.Rows.Count - 1)("Envase") = CStr(Label39.Text)
            dtEnvase.Rows(dtEnvase.Rows.Count - 1)("Cantidad") = CStr(TxtMoneda28.Text)
            dtEnvase.Rows(dtEnvase.Rows.Count - 1)("Peso") = CStr(TxtMoneda26.Text)
            dtEnvase.Rows(dtEnvase.Rows.Count - 1)("SubTotal") = CStr(TxtMoneda30.Text)
            dtEnvase.Rows(dtEnvase.Rows.Count - 1)("ControlarPeso") = funcion.Validar_Tabla("CONTROLARPESO", "ENVASE", "CODENVASE", TextBox19.Tag, EmpCodigo)
            dtEnvase.Rows(dtEnvase.Rows.Count - 1)("ControlarStock") = funcion.Validar_Tabla("CONTROLARSTOCK", "ENVASE", "CODENVASE", TextBox19.Tag, EmpCodigo)
        End If

        calcularTotalEnvase()

    End Sub
    ''' <summary>
    ''' Only Envase, Cantidad, Peso and SubTotal have column styles, so the key and flag columns are
    ''' not shown. The grid is read-only, so rows change only through the entry fields.
    ''' </summary>
    Private Sub MakeDataStyleEnvase()

        Dim ts As New DataGridTableStyle
        ' The MappingName must match the table name "dtEnvase" for the style to apply to the bound
        ' view.
        ts.MappingName = "dtEnvase"
        ts.AlternatingBackColor = Color.LightGray
        ts.AllowSorting = False

        Dim csEnv As New DataGridTextBoxColumn

        csEnv.MappingName = "Envase"
        csEnv.HeaderText = "Envase"
        csEnv.Width = 170
        ts.GridColumnStyles.Add(csEnv)

        csEnv = New DataGridTextBoxColumn
        csEnv.MappingName = "Cantidad"
        csEnv.HeaderText = "Cantidad"
        csEnv.Width = 100
        csEnv.Alignment = HorizontalAlignment.Right
        ts.GridColumnStyles.Add(csEnv)

        csEnv = New DataGridTextBoxColumn
        csEnv.MappingName = "Peso"
        csEnv.HeaderText = "Peso"
        csEnv.Width = 100
        csEnv.Alignment = HorizontalAlignment.Right
        ts.GridColumnStyles.Add(csEnv)

        csEnv = New DataGridTextBoxColumn
        csEnv.MappingName = "SubTotal"
        csEnv.HeaderText = "Sub Total"
        csEnv.Width = 100
        csEnv.Alignment = HorizontalAlignment.Right
        ts.GridColumnStyles.Add(csEnv)

        ts.SelectionBackColor = Color.PaleGreen
        dgEnvase.ReadOnly = True
        ' Clearing first avoids adding a second style with the same MappingName when this runs
        ' again.
        dgEnvase.TableStyles.Clear()
        dgEnvase.TableStyles.Add(ts)

    End Sub
    ''' <summary>
    ''' Clears only the container fields; TextBox13 is left alone, so the panel stays on the same
    ''' product and line.
    ''' </summary>
    Sub AgregarNuevoEnvase()
        TxtMoneda28.ReadOnly = False
        TextBox19.Text = ""
        TextBox19.Tag = 0
        TxtMoneda26.Text = ""
        TxtMoneda28.Text = ""
        TxtMoneda30.Text = ""
        Label39.Text = ""
        TextBox19.Focus()
    End Sub

    ''' <summary>
    ''' Checks run in order: a container number is present, then the quantity is numeric and greater
    ''' than zero. Only then is the duplicate check done and the row stored.
    ''' </summary>
    Sub AgregarEnvase()

        If TextBox19.Text = "" Then
            Mensaje("Ingrese un Envase", WinPopup1)
            TextBox19.Focus()
            Exit Sub
        End If

        If Not IsNumeric(TxtMoneda28.Text) Then
            Mensaje("Ingrese Cantidad de Envase", WinPopup1)
            TxtMoneda28.Focus()
            Exit Sub
        Else
            If CDec(TxtMoneda28.Text) <= 0 Then
                Mensaje("Ingrese Cantidad de Envase", WinPopup1)
                TxtMoneda28.Focus()
                Exit Sub
            End If
        End If

        ' The duplicate check is skipped in edit mode, so an edited row can keep its own container
        ' code.
        If EstadoDetalle9 <> 2 Then
            Dim j As Integer
            For j = 0 To dtEnvase.Rows.Count - 1
                If Me.EstadoDetalle = 2 Then
                    ' A duplicate means the same Lin, product and container code; the same
                    ' container under another line or product is allowed.
                    If dtEnvase.Rows(j)("Lin") = Me.Linea And dtEnvase.Rows(j)("CodProducto") = TextBox13.Tag And dtEnvase.Rows(j)("CodEnvase") = TextBox19.Tag Then
                        Mensaje("Este Envase ya ha sido ingresado", WinPopup1)
                        AgregarNuevoEnvase()
                        Exit Sub
                    End If
                Else
                    If dtEnvase.Rows(j)("Lin") = detVentas.Rows.Count + 1 And dtEnvase.Rows(j)("CodProducto") = TextBox13.Tag And dtEnvase.Rows(j)("CodEnvase") = TextBox19.Tag Then
                        Mensaje("Este Envase ya ha sido ingresado", WinPopup1)
                        AgregarNuevoEnvase()
                        Exit Sub
                    End If
                End If
            Next
        End If

        ' Order matters: store the row, rebind the filtered grid, clear the fields, then rebuild
        ' the summary from the updated table.
        MakeDataSetEnvase()
        MostrarDatagridEnvase()
        AgregarNuevoEnvase()
        ResumenEnvase()

    End Sub
    ''' <summary>
    ''' A negative Linea_9 means no row is selected, and only the refresh steps run. An index
    ''' outside the view is caught and reported. Answering No just unselects the grid row.
    ''' </summary>
    Private Sub EliminarEnvase()
        If Not Linea_9 < 0 Then
            If MsgBox("¿Desea eliminar este Envase?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, "Venta") = MsgBoxResult.Yes Then
                Try
                    dtEnvase.DefaultView.Delete(Linea_9)
                Catch ex As Exception
                    Mensaje("Seleccione una Linea!", WinPopup1)
                End Try
                ' Clears edit mode so a later add appends rather than overwriting a row that may
                ' no longer exist.
                EstadoDetalle9 = 0
            Else
                dgEnvase.UnSelect(dgEnvase.CurrentRowIndex)
            End If
        End If

        MostrarDatagridEnvase()
        calcularTotalEnvase()
        AgregarNuevoEnvase()
        ResumenEnvase()

    End Sub
    ''' <summary>
    ''' Loads view row Linea_9 into the entry fields and sets EstadoDetalle9 = 2, so the next
    ''' AgregarEnvase overwrites that row. The container number is looked up again from its code,
    ''' while the description comes from the row. Linea_9 must be within the view count.
    ''' </summary>
    Private Sub CargarLineaEnvase()

        TextBox19.Tag = dtEnvase.DefaultView(Linea_9)("CodEnvase")
        TextBox19.Text = funcion.Descripcion_Tabla("NUMENVASE", "ENVASE", "CODENVASE", dtEnvase.DefaultView(Linea_9)("CodEnvase"), EmpCodigo)
        Label39.Text = CStr(dtEnvase.DefaultView(Linea_9)("Envase"))
        TxtMoneda28.TextoSQL(CDec(dtEnvase.DefaultView(Linea_9)("Cantidad")))
        TxtMoneda26.TextoSQL(CDec(dtEnvase.DefaultView(Linea_9)("Peso")))
        TxtMoneda30.TextoSQL(CDec(dtEnvase.DefaultView(Linea_9)("SubTotal")))
        EstadoDetalle9 = 2
        TextBox19.Focus()

    End Sub
    ''' <summary>
    ''' Copies the product from TextBox9 and TextBox10 into the panel; TextBox13.Tag becomes the
    ''' product key used by the filter, the totals and the duplicate check. Other panels stay
    ''' disabled until cmdAceptarEnvase_Click calls HabilitarPaneles.
    ''' </summary>
    Private Sub MostrarEnvase()
        AgregarNuevoEnvase()
        TextBox13.Tag = TextBox9.Tag
        TextBox13.Text = TextBox9.Text
        Label21.Text = TextBox10.Text
        Panel3.Visible = True
        MostrarDatagridEnvase()
        calcularTotalEnvase()
        TextBox19.Focus()
        DeshabilitarPaneles()
    End Sub
    ''' <summary>
    ''' Rebinds the grid to the containers of the current line and product, for example "Lin = 4 and
    ''' CodProducto = 120", and moves the current cell to the last row. With no matching rows, or an
    ''' expression that cannot be evaluated, the grid is left unbound.
    ''' </summary>
    Private Sub MostrarDatagridEnvase()
        dgEnvase.TableStyles.Clear()
        dgEnvase.DataSource = Nothing
        MakeDataStyleEnvase()

        Try
            If EstadoDetalle = 2 Then
                ' The filter stays on dtEnvase.DefaultView, so Linea_9 indexes and the loop in
                ' cmdAceptarEnvase_Click see only this line's containers.
                dtEnvase.DefaultView.RowFilter = "Lin = " & Me.Linea & " and CodProducto = " & TextBox13.Tag
            Else
                dtEnvase.DefaultView.RowFilter = "Lin = " & detVentas.Rows.Count + 1 & " and CodProducto = " & TextBox13.Tag
            End If
            If dtEnvase.DefaultView.Count > 0 Then
                dgEnvase.DataSource = dtEnvase.DefaultView
                Dim rowIndex As Int32 = dtEnvase.DefaultView.Count - 1
                Dim displayColumn As Int32 = 0
                Dim currentcell As New DataGridCell(rowIndex, displayColumn)
                dgEnvase.CurrentCell = currentcell
            Else
                dgEnvase.TableStyles.Clear()
                dgEnvase.DataSource = Nothing
            End If
        Catch ex As Exception
            dgEnvase.TableStyles.Clear()
            dgEnvase.DataSource = Nothing
        End Try

    End Sub
    ''' <summary>
    ''' Works on a copy so its filter and sort leave the grid's DefaultView alone. It totals
    ''' quantities across all lines and products, counting only rows with ControlarPeso = 1, grouped
    ''' by NumEnvase. Example: rows A=2, A=3, B=1 give "Resumen de Envases:" followed by "A = 5" and
    ''' "B = 1", separated by two spaces.
    ''' </summary>
    Private Sub ResumenEnvase()
        Dim DtEnvaseResumen As DataTable = dtEnvase.Copy()
        Dim tempEnvase As String
        Dim tempCant As Decimal

        DtEnvaseResumen.DefaultView.RowFilter = ""
        DtEnvaseResumen.DefaultView.RowFilter = "ControlarPeso = 1"
        DtEnvaseResumen.DefaultView.Sort = "NumEnvase"

        If DtEnvaseResumen.DefaultView.Count = 0 Then
            Label42.Text = ""
            Exit Sub
        End If

        Label42.Text = "Resumen de Envases: "
        Dim i As Integer
        For i = 0 To DtEnvaseResumen.DefaultView.Count - 1
            ' tempEnvase starts as Nothing, which VB compares equal to "", so nothing is written
            ' until the container number changes; the last group is written at the final row.
            If tempEnvase <> DtEnvaseResumen.DefaultView(i)("NumEnvase") Then
                If tempEnvase <> "" Then
                    If Not Label42.Text.Equals("") Then
                        Label42.Text = Label42.Text & "  "
                    End If
                    Label42.Text = Label42.Text & tempEnvase & " = " & tempCant
                End If
                tempEnvase = CStr(DtEnvaseResumen.DefaultView(i)("NumEnvase"))
                tempCant = 0
            End If
            ' Cantidad is a string, so it is converted implicitly when added to the Decimal
            ' running count.
            tempCant = tempCant + DtEnvaseResumen.DefaultView(i)("Cantidad")
            If i = DtEnvaseResumen.DefaultView.Count - 1 Then
                If Not Label42.Text.Equals("") Then
                    Label42.Text = Label42.Text & "  "
                End If
                Label42.Text = Label42.Text & tempEnvase & " = " & tempCant
            End If
        Next

    End Sub

    ''' <summary>
    ''' Sums SubTotal over dtEnvase.Rows rather than the view, so the result does not depend on the
    ''' current filter, and it uses the same Lin and product match as the other methods. The result
    ''' in TxtMoneda29 is what cmdAceptarEnvase_Click subtracts from the gross weight.
    ''' </summary>
    Private Sub calcularTotalEnvase()

        Dim t As Decimal
        Dim i As Integer
        For i = 0 To dtEnvase.Rows.Count - 1
            If EstadoDetalle = 2 Then
                If dtEnvase.Rows(i)("Lin") = Me.Linea And dtEnvase.Rows(i)("CodProducto") = TextBox13.Tag Then
                    t = t + CDec(dtEnvase.Rows(i)("SubTotal"))
                End If
            Else
                If dtEnvase.Rows(i)("Lin") = detVentas.Rows.Count + 1 And dtEnvase.Rows(i)("CodProducto") = TextBox13.Tag Then
                    t = t + CDec(dtEnvase.Rows(i)("SubTotal"))
                End If
            End If
        Next
        TxtMoneda29.TextoSQL(t)

    End Sub
    ''' <summary>
    ''' Acts only when TextBox1 is empty. Net weight is TxtMoneda33 minus TxtMoneda29, for example
    ''' 52.5 − 2.5 = 50. The average over the weight-controlled units must fall within the product's
    ''' limits before the price is checked and agregarDetalle runs, and after that the credit limit
    ''' is checked.
    ''' </summary>
    Private Sub cmdAceptarEnvase_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) _
        Handles cmdAceptarEnvase.Click

        If TextBox1.Text.Equals("") Then
            Try
                ' Implicit String-to-Decimal conversion: empty or non-numeric text throws and
                ' lands in the Catch, which asks to check the weight.
                Dim pesoCliente As Decimal = TxtMoneda33.Text
                Dim pesoEnvase As Decimal = TxtMoneda29.Text
                Dim pesoNeto As Decimal = pesoCliente - pesoEnvase
                Dim pesoMin As Decimal = funcion.Descripcion_Tabla("''), (PESOMINIMO", "PRODUCTOS", "CODPRODUCTO", Val(TextBox9.Tag), EmpCodigo)
                Dim pesoMax As Decimal = funcion.Descripcion_Tabla("''), (PESOMAXIMO", "PRODUCTOS", "CODPRODUCTO", Val(TextBox9.Tag), EmpCodigo)
                Dim s As Integer
                Dim cantidadUnidades As Decimal
                ' Iterates the filtered view, so only this line's and product's containers with
                ' ControlarPeso = 1 add to the unit count.
                For s = 0 To dtEnvase.DefaultView.Count - 1
                    If CInt(dtEnvase.DefaultView(s)("ControlarPeso")) = 1 Then
                        cantidadUnidades = cantidadUnidades + CDec(dtEnvase.DefaultView(s)("Cantidad"))
                    End If
                Next
                TxtMoneda3.TextoSQL(pesoNeto)
                TxtMoneda35.TextoSQL(pesoMin)
                If pesoMin > 0 Then
                    ' When a minimum is set but no weight-controlled containers exist, one unit is
                    ' assumed, so the whole net weight is checked against the range.
                    If cantidadUnidades = 0 Then cantidadUnidades = 1
                End If
                ' The unit count is passed through TxtMoneda35.Tag to the directly called
                ' TxtMoneda3_Validated; if that leaves TxtMoneda3 empty, the panel is cancelled.
                TxtMoneda35.Tag = cantidadUnidades
                TxtMoneda3_Validated(sender, e)

                If TxtMoneda3.Text.Equals("") Then
                    cmdCancelarEnvase_Click(Nothing, Nothing)
                    Exit Sub
                End If

                Dim pesomedio As Decimal
                If cantidadUnidades = 0 Then
                    pesomedio = 0
                Else
                    pesomedio = CDec(TxtMoneda3.Text) / cantidadUnidades
                End If
                ' The range is checked only when a limit is set, and pesoMax = 0 means no upper
                ' bound. Example: with min 10 and max 15, a net of 50 over 4 units averages 12.5
                ' and passes, while over 3 units it averages about 16.67 and fails.
                If pesoMin > 0 Or pesoMax > 0 Then
                    If pesomedio >= pesoMin And (pesoMax = 0 Or pesomedio <= pesoMax) Then
                        'si se cumplen las 2 condiciones sigue el algorirmo normal ... pidiendo el precio , etc
                    Else
                        MsgBox("El peso promedio no está dentro del márgen especificado", MsgBoxStyle.Critical, "Ventas")
                        TextBox19.Focus()
                        Exit Sub
                    End If
                End If
            Catch ex As Exception
                Mensaje("Verifique el peso ingresado", WinPopup1)
                TxtMoneda33.Focus()
                Exit Sub
            End Try

            ' The panel closes before the price check, so a missing price returns the user to main
            ' entry without reopening it.
            Panel3.Visible = False
            HabilitarPaneles()

            ' With MODIFICAPRECIO = 0, a missing or non-positive price shows a message and focuses
            ' the product; otherwise focus moves to the price field with no message.
            If MODIFICAPRECIO = 0 Then
                If Not IsNumeric(TxtMoneda4.Text) Then
                    Mensaje("Producto no tiene precio", WinPopup1)
                    TextBox9.Focus()
                    Exit Sub
                Else
                    If CDec(TxtMoneda4.Text) <= 0 Then
                        Mensaje("Producto no tiene precio", WinPopup1)
                        TextBox9.Focus()
                        Exit Sub
                    Else
                        agregarDetalle()
                        TextBox9.Focus()
                    End If
                End If
            Else
                If Not IsNumeric(TxtMoneda4.Text) Then
                    TxtMoneda4.Focus()
                    Exit Sub
                Else
                    If CDec(TxtMoneda4.Text) <= 0 Then
                        TxtMoneda4.Focus()
                        Exit Sub
                    Else
                        agregarDetalle()
                        TextBox9.Focus()
                    End If
                End If
            End If

            ' Runs after the line has been added, and only when CONTROLLIMITE = 1 and RadioButton2
            ' is checked; a negative TxtMoneda39 means the limit is exceeded. UsuNivel 1 may keep
            ' the line, and if TxtMoneda39 cannot be parsed the check is skipped.
            If CONTROLLIMITE = 1 And RadioButton2.Checked = True Then
                Try
                    Dim Saldo As Decimal = CDec(TxtMoneda39.Text)
                    If Saldo < 0 Then
                        If (UsuNivel = 1) Then
                            If (MsgBox("El Cliente ha superado el Límite de Crédito establecido" & vbCrLf & " ¿Desea Continuar? ", MsgBoxStyle.YesNo + MsgBoxStyle.Critical, "Venta") = MsgBoxResult.Yes) Then
                                Mensaje("Limite de credito excedido...", WinPopup1)
                            Else
                                EliminarDetalleLimite()
                            End If
                        Else
                            ' This box has no button flag, so it shows only OK; the result is Ok
                            ' and EliminarDetalleLimite runs whenever it is shown.
                            If (MsgBox("El Cliente ha superado el Límite de Crédito establecido" & vbCrLf & "La linea se eliminara del detalle...", MsgBoxStyle.Critical + MsgBoxStyle.DefaultButton2, "Venta") = MsgBoxResult.Ok) Then
                                EliminarDetalleLimite()
                            End If
                        End If
                    End If
                Catch ex As Exception
                    'no se tiene acceso al saldo del cliente, se supone que no esta adherido al sentido de limite de credito
                End Try
            End If
        End If
    End Sub

#End Region

End Class
End Namespace

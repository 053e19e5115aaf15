' Manages the envase rows (dtEnvase) attached to sale detail lines on the wholesale sales form.
' Each row is tied to a line by Lin and CodProducto. The current line is Me.Linea when
' EstadoDetalle = 2; otherwise it is detVentas.Rows.Count + 1, the line about to be added. The
' duplicate check, grid filter and total all use that rule. MostrarEnvase opens the panel for the
' product being entered, and AgregarEnvase and EliminarEnvase change rows and rebuild the grid and
' summary. CompararEnvases and CompararEnvDetVenta_ drop envase rows whose product and line no
' longer appear in detVentas.
Imports vb = Microsoft.VisualBasic
Imports VB2 = Microsoft.VisualBasic
Namespace Stock
Partial Public Class VentasMayoristas
    Inherits System.Windows.Forms.Form

#Region "VentasxEnvaseEnvase"
    ''' <summary>
    ''' Builds the only table style used by dgEnvase. It applies only when the bound source's table
    ''' is named dtEnvase, and then only the five listed columns are shown, so Lin, CodProducto and
    ''' CodEnvase stay hidden.
    ''' </summary>
    Private Sub MakeDataStyleEnvase()

        Dim TableStyle1 As New DataGridTableStyle()
        TableStyle1.MappingName = "dtEnvase"

        TableStyle1.AlternatingBackColor = Color.LightGray
        TableStyle1.AllowSorting = False

        Dim CellColumn1 As New DataGridTextBoxColumn

        CellColumn1.MappingName = "Envase"
        CellColumn1.HeaderText = "Envase"
        CellColumn1.Width = 170
        TableStyle1.GridColumnStyles.Add(CellColumn1)

        CellColumn1 = New DataGridTextBoxColumn
        CellColumn1.MappingName = "Cantidad"
        CellColumn1.HeaderText = "Cantidad"
        CellColumn1.Width = 100
        CellColumn1.Alignment = HorizontalAlignment.Right
        TableStyle1.GridColumnStyles.Add(CellColumn1)

        CellColumn1 = New DataGridTextBoxColumn
        CellColumn1.MappingName = "Peso"
        CellColumn1.HeaderText = "Peso"
        CellColumn1.Width = 100
        CellColumn1.Alignment = HorizontalAlignment.Right
        TableStyle1.GridColumnStyles.Add(CellColumn1)

        CellColumn1 = New DataGridTextBoxColumn
        CellColumn1.MappingName = "SubTotal"
        CellColumn1.HeaderText = "Sub Total"
        CellColumn1.Width = 100
        CellColumn1.Alignment = HorizontalAlignment.Right
        TableStyle1.GridColumnStyles.Add(CellColumn1)

        CellColumn1 = New DataGridTextBoxColumn
        CellColumn1.MappingName = "LOTE"
        CellColumn1.HeaderText = "Lote"
        CellColumn1.Width = 100
        CellColumn1.Alignment = HorizontalAlignment.Right
        TableStyle1.GridColumnStyles.Add(CellColumn1)


        TableStyle1.SelectionBackColor = Color.PaleGreen

        ' The grid is read-only, so edits go through the entry fields: CargarLineaEnvase loads a
        ' row into them and AgregarEnvase applies them.
        dgEnvase.ReadOnly = True

        ' Clearing first lets this run on every refresh, because adding a second style with the
        ' same mapping name to the collection would fail.
        dgEnvase.TableStyles.Clear()
        dgEnvase.TableStyles.Add(TableStyle1)

    End Sub

    ''' <summary>
    ''' Resets the entry fields for a new envase. A Tag of 0 on TextBox19 means no envase code is
    ''' chosen yet.
    ''' </summary>
    Public Sub AgregarNuevoEnvase()
        TxtMoneda28.ReadOnly = False
        TextBox19.Text = ""  'COD
        TextBox19.Tag = 0  ' COD 
        TxtMoneda26.Text = ""
        TxtMoneda28.Text = "" 'cant
        TxtMoneda30.Text = ""
        TextBox20.Text = ""
        Label39.Text = ""
        TextBox19.Focus()
    End Sub

    ''' <summary>
    ''' Validates the entry, rejects a repeated lot for the same line, product and envase, then
    ''' stores the row and refreshes the grid, fields and summary.
    ''' </summary>
    Public Sub AgregarEnvase()
        Dim indice
        If TextBox19.Text = "" Then
            Mensaje("Ingrese un Envase", WinPopup1)
            TextBox19.Focus()
            Exit Sub
        End If
        If Not IsNumeric(TxtMoneda28.Text) Then
            Mensaje("Ingrese Cantidad de Envase", WinPopup1)
            TxtMoneda28.Focus()
            Exit Sub
        End If
        ' The IsNumeric check above keeps CDec from throwing here. Zero and negative quantities
        ' are rejected.
        If Not CDec(TxtMoneda28.Text) > 0 Then
            Mensaje("Ingrese Cantidad de Envase", WinPopup1)
            TxtMoneda28.Focus()
            Exit Sub
        End If
        ' When EstadoDetalle9 = 2, a row loaded by CargarLineaEnvase is being edited, so the
        ' duplicate check is skipped and the row can keep its own lot.
        If EstadoDetalle9 <> 2 Then
            For i As Integer = 0 To dtEnvase.Rows.Count - 1
                ' The line compared depends on edit mode. For example, with 3 rows in detVentas
                ' and no detail being edited, only rows with Lin = 4 are checked. On a match the
                ' fields are cleared and nothing is stored.
                If (EstadoDetalle = 2) Then
                    If (dtEnvase.Rows(i).Item("Lin") = Me.Linea) And (dtEnvase.Rows(i).Item("CodProducto") = TextBox13.Tag) And (dtEnvase.Rows(i).Item("CodEnvase") = TextBox19.Tag) And (dtEnvase.Rows(i).Item("LOTE") = TextBox20.Text) Then
                        Mensaje("Este Lote ya ha sido ingresado para este envase!", WinPopup1)
                        AgregarNuevoEnvase()
                        Exit Sub
                    End If
                Else
                    If (dtEnvase.Rows(i).Item("Lin") = detVentas.Rows.Count + 1) And (dtEnvase.Rows(i).Item("CodProducto") = TextBox13.Tag) And (dtEnvase.Rows(i).Item("CodEnvase") = TextBox19.Tag) And (dtEnvase.Rows(i).Item("LOTE") = TextBox20.Text) Then
                        Mensaje("Este Lote ya ha sido ingresado para este envase!", WinPopup1)
                        AgregarNuevoEnvase()
                        Exit Sub
                    End If
                End If
            Next
        End If

        For indice = 0 To dtEnvase.Rows.Count - 1
        Next
        ' MakeDataSetEnvase runs only after every check passes, so rejected input never reaches
        ' the grid refresh and summary below.
        MakeDataSetEnvase()
        MostrarDatagridEnvase()

        AgregarNuevoEnvase()
        ResumenEnvase()
    End Sub

    ''' <summary>
    ''' Removes envase rows whose product and line have no match in detVentas. A row for the product
    ''' currently in TextBox9 is kept, since that line may still be under entry.
    ''' </summary>
    Private Sub CompararEnvases()
        Dim CodPro, lin As String
        Dim Linea As Integer
        Dim lis As New List(Of DataRow)
        Dim cont As Integer = 0
        CodPro = "Código de productos que faltan en "
        If dtEnvase.Rows.Count > 0 Then
            If detVentas.Rows.Count <> 0 Then
                For Each fila As DataRow In dtEnvase.Rows
                    ' The filter is built by concatenation, so CodProducto and Lin must hold
                    ' numeric values for the expression to parse.
                    detVentas.DefaultView.RowFilter = "CODPRODUCTO = " & fila!CODPRODUCTO & " AND " & " LIN = " & fila.Item("Lin")
                    If detVentas.DefaultView.Count = 0 Then
                        If fila!CODPRODUCTO <> TextBox9.Tag Then
                            lis.Add(fila)
                        End If
                    End If
                Next
                ' Clearing the filter restores the full detVentas view for other code that reads
                ' DefaultView.
                detVentas.DefaultView.RowFilter = ""
            Else
                ' With no detail lines at all, only the first envase row is checked against the
                ' current product.
                If TextBox9.Tag <> dtEnvase.Rows(0).Item("CodProducto") Then
                    cont = cont + 1
                    lin = CStr(Linea)
                    lis.Add(dtEnvase.Rows(0))
                End If
            End If
            ' Rows are collected first and removed afterwards, because removing from dtEnvase.Rows
            ' inside the For Each over it would break the enumeration.
            For Each fila As DataRow In lis
                dtEnvase.Rows.Remove(fila)
            Next
            lis.Clear()
            ResumenEnvase()
        End If
    End Sub

    ''' <summary>
    ''' Same clean-up as CompararEnvases, using Select instead of the shared DefaultView filter. It
    ''' does not refresh the summary.
    ''' </summary>
    Private Sub CompararEnvDetVenta_()
        'Verificar que estén todos los productos presentes en dtDetalleVentas
        Dim CodPro, lin As String
        Dim lis As New List(Of DataRow)
        Dim cont As Integer = 0
        CodPro = "Código de productos que faltan en "
        If dtEnvase.Rows.Count > 0 Or detVentas.Rows.Count > 0 Then
            Dim codigo As Integer
            Dim codigoDV As Integer
            Dim LinEnv, LinDV As Integer
            If detVentas.Rows.Count <> 0 Then
                For Y As Integer = 0 To detVentas.Rows.Count - 1
                    codigoDV = detVentas.Rows(Y).Item("CodProducto")
                    LinDV = detVentas.Rows(Y).Item("Lin")
                    ' cont counts envase rows that do not match this detail line. If it equals the
                    ' row count, no envase row matches. For example, 2 envase rows and 2
                    ' mismatches cause the product code to be appended to CodPro.
                    cont = 0
                    For Each fila As DataRow In dtEnvase.Rows
                        codigo = fila.Item("CodProducto")
                        LinEnv = fila.Item("Lin")
                        If codigoDV = codigo And LinDV = LinEnv Then Continue For
                        cont = cont + 1
                        lin = CStr(LinEnv)
                    Next
                    If cont = dtEnvase.Rows.Count Then
                        CodPro = CodPro + codigoDV.ToString.Trim & ", "
                    End If
                Next
                For Each fila As DataRow In dtEnvase.Rows
                    If detVentas.Select("CodProducto = " & fila.Item("CodProducto") & " AND Lin = " & fila.Item("Lin")).Length = 0 Then
                        lis.Add(fila)
                    End If
                Next
            Else
                ' This branch runs only when detVentas is empty, and the outer Or then requires
                ' dtEnvase to have rows, so Rows(0) exists.
                If TextBox9.Tag <> dtEnvase.Rows(0).Item("CodProducto") Then
                    cont = cont + 1
                    lin = CStr(LinEnv)
                    lis.Add(dtEnvase.Rows(0))
                End If
            End If
            For Each fila As DataRow In lis
                dtEnvase.Rows.Remove(fila)
            Next
            lis.Clear()
        End If

    End Sub

    ''' <summary>
    ''' Linea_9 is an index into the filtered DefaultView, so it matches the row shown in the grid,
    ''' not a position in dtEnvase.Rows.
    ''' </summary>
    Private Sub EliminarEnvase()
        If Linea_9 >= 0 Then
            If MsgBox("¿Desea eliminar este Envase?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, "Venta") = MsgBoxResult.Yes Then
                Try
                    dtEnvase.DefaultView.Delete(Linea_9)
                Catch ex As Exception
                    Mensaje("Seleccione una Linea!", WinPopup1)
                End Try
                ' Leaving edit mode makes the next AgregarEnvase run its duplicate check again.
                EstadoDetalle9 = 0
            Else
                dgEnvase.UnSelect(dgEnvase.CurrentRowIndex)
            End If
        End If
        ' The grid, total, fields and summary are refreshed whether or not anything was deleted.
        MostrarDatagridEnvase()
        calcularTotalEnvase()
        AgregarNuevoEnvase()
        ResumenEnvase()

    End Sub

    ''' <summary>
    ''' Deletes without asking, using a view index supplied by the caller. A negative index only
    ''' clears the grid selection.
    ''' </summary>
    Private Sub EliminarEnvaseDuplicado(ByVal lineaenv As Integer)
        If lineaenv >= 0 Then
            Try
                dtEnvase.DefaultView.Delete(lineaenv)
            Catch ex As Exception
                Mensaje("Seleccione una Linea!", WinPopup1)
            End Try
            EstadoDetalle9 = 0
        Else
            dgEnvase.UnSelect(dgEnvase.CurrentRowIndex)
        End If

        MostrarDatagridEnvase()
        calcularTotalEnvase()
        AgregarNuevoEnvase()
        ResumenEnvase()

    End Sub


    ''' <summary>
    ''' Loads the view row at Linea_9 into the entry fields. TextBox19 shows NUMENVASE looked up in
    ''' ENVASE by the row's CODENVASE for EmpCodigo, while Label39 shows the stored Envase text.
    ''' </summary>
    Private Sub CargarLineaEnvase()
        TextBox19.Tag = dtEnvase.DefaultView(Linea_9).Item("CodEnvase")
        TextBox19.Text = funcion.Descripcion_Tabla("NUMENVASE", "ENVASE", "CODENVASE", dtEnvase.DefaultView(Linea_9).Item("CodEnvase"), EmpCodigo)
        Label39.Text = dtEnvase.DefaultView(Linea_9).Item("Envase")
        TextBox20.Text = dtEnvase.DefaultView(Linea_9).Item("LOTE")
        TxtMoneda28.TextoSQL(CDec(dtEnvase.DefaultView(Linea_9).Item("Cantidad")))
        TxtMoneda26.TextoSQL(CDec(dtEnvase.DefaultView(Linea_9).Item("Peso")))
        TxtMoneda30.TextoSQL(CDec(dtEnvase.DefaultView(Linea_9).Item("SubTotal")))
        ' Puts the panel in edit mode so AgregarEnvase skips its duplicate-lot check.
        EstadoDetalle9 = 2
        TextBox19.Focus()
    End Sub

    Private Sub MostrarEnvase()
        AgregarNuevoEnvase()
        ' TextBox13.Tag must be set before the grid and total are rebuilt, because both filter on
        ' it.
        TextBox13.Tag = TextBox9.Tag
        TextBox13.Text = TextBox9.Text
        Label21.Text = TextBox10.Text 'Nombre de producto en panel 3
        Panel3.Visible = True
        MostrarDatagridEnvase()
        calcularTotalEnvase()
        TextBox19.Focus()
        DeshabilitarPaneles()
    End Sub

    ''' <summary>
    ''' Unbinds before restyling and rebinds only if the current line and product have rows. The
    ''' cursor then moves to the last one.
    ''' </summary>
    Private Sub MostrarDatagridEnvase()
        dgEnvase.TableStyles.Clear()
        dgEnvase.DataSource = Nothing

        MakeDataStyleEnvase()

        Try
            '@ Buscar Item que este diferente de cero y sea del codigo de producto que se esta llamando en la grilla
            If EstadoDetalle = 2 Then
                ' An empty TextBox13.Tag leaves the expression incomplete, so it fails to parse.
                ' The Catch below then leaves the grid empty.
                dtEnvase.DefaultView.RowFilter = "Lin = " & Linea & " and CodProducto = " & TextBox13.Tag
            Else
                dtEnvase.DefaultView.RowFilter = "Lin = " & detVentas.Rows.Count + 1 & " and CodProducto = " & TextBox13.Tag
            End If

            If dtEnvase.DefaultView.Count > 0 Then
                dgEnvase.DataSource = dtEnvase.DefaultView

                Dim Final As Integer = dtEnvase.DefaultView.Count - 1
                Dim cel As New DataGridCell(Final, 0)
                dgEnvase.CurrentCell = cel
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
    ''' Works on a copy so its filter and sort do not disturb dtEnvase.DefaultView, which the grid
    ''' is bound to. It summarizes rows with ControlarPeso = 1 across every line and product.
    ''' </summary>
    Private Sub ResumenEnvase()
        Dim dtEnv As DataTable = dtEnvase.Copy
        dtEnv.DefaultView.RowFilter = ""
        dtEnv.DefaultView.RowFilter = "ControlarPeso = 1"
        dtEnv.DefaultView.Sort = "NumEnvase"
        Dim dtVEnt As DataTable = detVentas.Copy
        Dim Will, i As Integer
        Dim ampAnt As String
        Dim Cantidad As Decimal
        If dtEnv.DefaultView.Count = 0 Then
            Label42.Text = "" ' Si el envase no controla peso
            Exit Sub
        End If
        For i = 0 To dtVEnt.DefaultView.Count - 1
            Will = Will + 1
        Next
        Label42.Text = "Resumen de Envases: "
        ' Sorting by NumEnvase groups equal values, and a group's sum is written when the value
        ' changes and at the last row. For example, rows A:2, A:3, B:1 give "Resumen de Envases:
        ' A = 5  B = 1".
        For i = 0 To dtEnv.DefaultView.Count - 1
            If ampAnt <> dtEnv.DefaultView(i).Item("NumEnvase") Then
                If ampAnt <> "" Then
                    If Not Label42.Text.Equals("") Then
                        Label42.Text = Label42.Text & "  "
                    End If
                    Label42.Text = Label42.Text & ampAnt & " = " & Cantidad
                End If
                ampAnt = dtEnv.DefaultView(i).Item("NumEnvase")
                Cantidad = 0
            End If
            Cantidad = Cantidad + dtEnv.DefaultView(i).Item("Cantidad")
            If i = dtEnv.DefaultView.Count - 1 Then
                If Not Label42.Text.Equals("") Then
                    Label42.Text = Label42.Text & "  "
                End If
                Label42.Text = Label42.Text & ampAnt & " = " & Cantidad
            End If
        Next
    End Sub

    ''' <summary>
    ''' Uses the same grouping and label format as ResumenEnvase, without copying detVentas.
    ''' </summary>
    Private Sub ResumenEnvaseDetalleTransferencia()
        Dim dtEnv As DataTable = dtEnvase.Copy
        dtEnv.DefaultView.RowFilter = ""
        dtEnv.DefaultView.RowFilter = "ControlarPeso = 1"
        dtEnv.DefaultView.Sort = "NumEnvase"

        Dim ampAnt As String
        Dim Cantidad As Decimal
        If dtEnv.DefaultView.Count = 0 Then
            Label42.Text = "" ' Si el envase no controla peso
            Exit Sub
        End If
        Dim i As Integer
        Label42.Text = "Resumen de Envases: "
        For i = 0 To dtEnv.DefaultView.Count - 1
            If ampAnt <> dtEnv.DefaultView(i).Item("NumEnvase") Then
                If ampAnt <> "" Then
                    If Not Label42.Text.Equals("") Then
                        Label42.Text = Label42.Text & "  "
                    End If
                    Label42.Text = Label42.Text & ampAnt & " = " & Cantidad
                End If
                ampAnt = dtEnv.DefaultView(i).Item("NumEnvase")
                Cantidad = 0
            End If
            Cantidad = Cantidad + dtEnv.DefaultView(i).Item("Cantidad")
            If i = dtEnv.DefaultView.Count - 1 Then
                If Not Label42.Text.Equals("") Then
                    Label42.Text = Label42.Text & "  "
                End If
                Label42.Text = Label42.Text & ampAnt & " = " & Cantidad
            End If
        Next
    End Sub

    ''' <summary>
    ''' Sums SubTotal for envase rows of the current line and product, using the same line rule as
    ''' the grid filter, and shows the result in TxtMoneda29.
    ''' </summary>
    Private Sub calcularTotalEnvase()
        Dim i As Integer
        Dim total As Decimal
        For i = 0 To dtEnvase.Rows.Count - 1
            If (EstadoDetalle = 2) Then
                If (dtEnvase.Rows(i).Item("Lin") = Me.Linea) And (dtEnvase.Rows(i).Item("CodProducto") = TextBox13.Tag) Then
                    total = total + dtEnvase.Rows(i).Item("SubTotal")
                End If
            Else
                If (dtEnvase.Rows(i).Item("Lin") = detVentas.Rows.Count + 1) And (dtEnvase.Rows(i).Item("CodProducto") = TextBox13.Tag) Then
                    total = total + dtEnvase.Rows(i).Item("SubTotal")
                End If
            End If

        Next
        TxtMoneda29.TextoSQL(total)
    End Sub
#End Region

End Class
End Namespace

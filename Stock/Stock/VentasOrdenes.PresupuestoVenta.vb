' Manages two grids on a sales order form: the installment grid bound to detCobranza, and a list
' of sales quotes bound to dtPresupuestoVenta. Each grid follows the same cycle: text boxes hold
' one entry, the MakeDataSet routine writes it into the table as a new or replaced row, the
' MakeDataStyle routine rebuilds the grid's column style, and the grid is rebound with the last
' row selected. Linea_2 and Linea_8 hold the 1-based selected line of each grid, with 0 meaning
' none. EstadoDetalle2 and EstadoDetalle8 switch the next save from append to overwrite.
' MostrarPresupuestos mirrors the quote list into Label63 and CheckBox2 after each change.
Imports System.Data.SqlClient
Imports Stock.Funciones
Imports LaMarvin.Windows.Forms.ColorPicker
Imports CrystalDecisions.CrystalReports.Engine
Imports CrystalDecisions.Shared
Imports System.Drawing.Printing
Imports SenVentasOrdenes
Imports WinPopup
Namespace Stock
Partial Public Class VentasOrdenes
    Inherits System.Windows.Forms.Form

#Region "Funciones"

    ''' <summary>
    ''' Builds the installment grid style; MappingName must equal the DataTable name "detCobranza"
    ''' or the DataGrid ignores the style and shows default columns.
    ''' </summary>
    Private Sub MakeDataStyleCobranza()
        'Crear el grisado para los subgrillas            
        Dim myTableStyle As New DataGridTableStyle
        myTableStyle.MappingName = "detCobranza"
        myTableStyle.AlternatingBackColor = Color.LightGray
        myTableStyle.AllowSorting = False
        'Descripciond de la Cobranza

        Dim TextCol As DataGridTextBoxColumn

        TextCol = New DataGridTextBoxColumn
        TextCol.MappingName = "Cuota"                 'Campo de la BD 
        TextCol.HeaderText = "Cuota N°"                     'Titulo de la columna 
        TextCol.Width = 100
        myTableStyle.GridColumnStyles.Add(TextCol)

        TextCol = New DataGridTextBoxColumn
        TextCol.MappingName = "Vencimiento"                 'Campo de la BD 
        TextCol.HeaderText = "Vencimiento"                     'Titulo de la columna 
        TextCol.Width = 150
        myTableStyle.GridColumnStyles.Add(TextCol)

        TextCol = New DataGridTextBoxColumn
        TextCol.MappingName = "Importe"                 'Campo de la BD 
        TextCol.HeaderText = "Importe"                     'Titulo de la columna 
        TextCol.Alignment = HorizontalAlignment.Right
        TextCol.Width = 200
        myTableStyle.GridColumnStyles.Add(TextCol)

        'Estilos para el subgrillado
        myTableStyle.SelectionBackColor = Color.PaleGreen

        ' The grid is display-only; installments are edited through the text boxes loaded by
        ' CargarLinea2.
        DgCuotas.ReadOnly = True 'impedir que edite
        DgCuotas.TableStyles.Clear()
        DgCuotas.TableStyles.Add(myTableStyle)


    End Sub

    ''' <summary>
    ''' Clears the three installment editors (number, due date, amount) so the next entry starts
    ''' empty.
    ''' </summary>
    Private Sub agregarcuotas()

        TxtMoneda16.Text = ""
        TextBox25.Text = ""
        TxtMoneda13.Text = ""

    End Sub

    Private Sub CargarLinea2()


        ' Val turns the stored installment number into an Integer, giving 0 when the text does not
        ' start with a number.
        Dim columna1 As Integer = Val(detCobranza.Rows(Linea_2 - 1)("Cuota"))
        Dim columna3 As Decimal = detCobranza.Rows(Linea_2 - 1)("Importe")
        TxtMoneda16.TextoSQL(columna1)
        TextBox25.Text = detCobranza.Rows(Linea_2 - 1)("Vencimiento")
        TxtMoneda13.TextoSQL(columna3)
        TxtMoneda16.Focus()
        ' Edit mode flag, the installment counterpart of EstadoDetalle8.
        EstadoDetalle2 = 2



    End Sub

    ''' <summary>
    ''' Validates the editors, stores the installment through MakeDataSetCobranza, then restyles,
    ''' rebinds and totals the grid.
    ''' </summary>
    Private Sub agregarNuevaCuota()
        Dim celda As DataGridCell
        Dim n As Integer
        ' IsNumeric is tested first so the CDec on the next check cannot throw on text such as an
        ' empty field; an amount of zero is rejected separately.
        If Not IsNumeric(TxtMoneda13.Text) Then
            Mensaje("Debe cargar importe de Cuota", WinPopup1)
            Exit Sub
        End If
        If CDec(TxtMoneda13.Text) = 0 Then
            Mensaje("Debe cargar importe de Cuota", WinPopup1)
            Exit Sub
        End If

        ' The due date must parse as a date; focus moves to the date box so the user can correct
        ' it directly.
        If Not (IsDate(TextBox25.Text)) Then
            Mensaje("Ingrese Fecha de Vencimiento", WinPopup1)
            TextBox25.Focus()
            Exit Sub
        End If

        MakeDataSetCobranza()
        MakeDataStyleCobranza()
        DgCuotas.DataSource = detCobranza
        'va a tildar en la ultima fila ingresada 
        If detCobranza.Rows.Count > 0 Then
            n = detCobranza.Rows.Count - 1
            celda = New DataGridCell(n, 0)
            DgCuotas.CurrentCell = celda
        Else
            DgCuotas.TableStyles.Clear()
            DgCuotas.DataSource = Nothing
        End If
        ' Totals are recomputed on both branches, including when the table is empty.
        MakeTotalesCobranza()
    End Sub

    ''' <summary>
    ''' Decides between cash and credit: a count above 0 from Validar_Tabla for this customer in
    ''' VENTASCONFIG, or a receipt type of "TK", selects cash; otherwise an installment plan is
    ''' generated.
    ''' </summary>
    Private Sub VerificaContadoCredito()
        'si el cliente es contado

        If funcion.Validar_Tabla("CLIENTE", "VENTASCONFIG", "CLIENTE", TextBox2.Tag, EmpCodigo) > 0 Or TextBox3.Text = "TK" Then
            ' Cash sale: no installments are built and focus jumps to the save button.
            RadioButton1.Checked = True
            cmdGrabar.Focus()


        Else 'sino se generan estructuras de cuotas

            'Carga de la cobranza 
            NumericUpDown1.Value = cantidadcuotas
            ' The first due date is the form date plus frecuencia days, so with frecuencia = 30 it
            ' falls 30 days after the document date.
            TextBox22.Text = Me.Fecha1.FechaDate.AddDays(frecuencia)
            GeneraCuotas()


        End If

    End Sub

#Region "PRESUPUESTOS DE VENTA"

    ''' <summary>
    ''' Reloads the quote list for the order number in TextBox1, passing each returned row through
    ''' the same text-box path used for manual entry.
    ''' </summary>
    Public Sub CargaPresupuestoVenta()
        ' Rows are cleared before loading so quotes from the previously shown order do not remain.
        dtPresupuestoVenta.Rows.Clear()

        Dim dt As DataTable = sentVentas.DsRecorrerPresupuestoVenta(Val(TextBox1.Text))

        LimpiarPresupuestoVenta()

        Try
            Dim i As Integer
            For i = 0 To dt.Rows.Count - 1
                ' Each row is placed in the text boxes because MakeDataSetPresupuestoVenta reads
                ' its values only from them; AgregarNuevoPresupuesto then empties them for the
                ' next pass.
                TextBox8.Text = dt.Rows(i)("COMPROBANTE")
                TextBox8.Tag = dt.Rows(i)("CODCOMPROBANTE")
                TextBox5.Text = dt.Rows(i)("NUMPRESUPUESTO")
                TextBox5.Tag = dt.Rows(i)("CODPRESUPUESTO")

                ' If EstadoDetalle8 is still 2 here, the first loaded row overwrites line Linea_8
                ' instead of being appended.
                MakeDataSetPresupuestoVenta()
                AgregarNuevoPresupuesto()

            Next

        Catch ex As Exception

            ' Any failure shows the full exception text and stops the loop, leaving whatever rows
            ' were already added.
            MsgBox(ex.ToString)

        Finally
            ' In Finally so the grid receives its style even when loading fails partway.
            MakeDataStylePresupuestoVenta()
        End Try
        MostrarPresupuestos()

    End Sub

    ''' <summary>
    ''' Creates the quote table; Lin is the 1-based display position, while the Cod columns keep the
    ''' database keys that the grid style does not show.
    ''' </summary>
    Private Sub MakeTablePresupuestoVenta()
        dtPresupuestoVenta = New DataTable("dtPresupuestoVenta")
        Dim col0 As New DataColumn("Lin", GetType(System.Int64))
        Dim col1 As New DataColumn("CodExpedicion", GetType(System.Int64))
        Dim col2 As New DataColumn("CodComprobante", GetType(System.Int64))
        Dim col3 As New DataColumn("Comprobante", GetType(System.String))
        Dim col4 As New DataColumn("Numero", GetType(System.Int64))
        Dim col5 As New DataColumn("IMPORTE", GetType(System.String))
        Dim col6 As New DataColumn("FECHA", GetType(System.String))
        ' MARCA holds 0 or 1 as a byte, matching the FalseValue and TrueValue set on the check-box
        ' column.
        Dim col9 As Object = New DataColumn("MARCA", GetType(System.Byte))
        Dim col7 As New DataColumn("NROTICKET", GetType(System.String))


        dtPresupuestoVenta.Columns.Add(col0)
        dtPresupuestoVenta.Columns.Add(col1)
        dtPresupuestoVenta.Columns.Add(col2)
        dtPresupuestoVenta.Columns.Add(col3)
        dtPresupuestoVenta.Columns.Add(col4)
        dtPresupuestoVenta.Columns.Add(col5)
        dtPresupuestoVenta.Columns.Add(col6)
        dtPresupuestoVenta.Columns.Add(col9)

        dtPresupuestoVenta.Columns.Add(col7)
    End Sub

    ''' <summary>
    ''' Builds tabla_presuventas with exactly the same columns as dtPresupuestoVenta, so rows can
    ''' move between the two tables by column name.
    ''' </summary>
    Private Sub MakeTablePresupuestoVentaCopia()
        tabla_presuventas = New DataTable("tabla_presuventas")
        Dim col0 As New DataColumn("Lin", GetType(System.Int64))
        Dim col1 As New DataColumn("CodExpedicion", GetType(System.Int64))
        Dim col2 As New DataColumn("CodComprobante", GetType(System.Int64))
        Dim col3 As New DataColumn("Comprobante", GetType(System.String))
        Dim col4 As New DataColumn("Numero", GetType(System.Int64))
        Dim col5 As New DataColumn("IMPORTE", GetType(System.String))
        Dim col6 As New DataColumn("FECHA", GetType(System.String))
        Dim col9 As Object = New DataColumn("MARCA", GetType(System.Byte))
        Dim col7 As New DataColumn("NROTICKET", GetType(System.String))
        tabla_presuventas.Columns.Add(col0)
        tabla_presuventas.Columns.Add(col1)
        tabla_presuventas.Columns.Add(col2)
        tabla_presuventas.Columns.Add(col3)
        tabla_presuventas.Columns.Add(col4)
        tabla_presuventas.Columns.Add(col5)
        tabla_presuventas.Columns.Add(col6)
        tabla_presuventas.Columns.Add(col9)

        tabla_presuventas.Columns.Add(col7)

    End Sub

    Private Sub MakeDataSetPresupuestoVenta()

        ' EstadoDetalle8 = 2 means a row loaded by CargarLineaPresupuestoVenta is being edited. In
        ' that case the row at Linea_8 - 1 is overwritten in place. Both flags are then cleared,
        ' so the next call appends a new row.
        If EstadoDetalle8 = 2 Then 'estado de modificacion de un item de la grilla, reemplaza el viejo por el nuevo

            dtPresupuestoVenta.Rows(Linea_8 - 1)("CodComprobante") = TextBox8.Tag
            dtPresupuestoVenta.Rows(Linea_8 - 1)("CodExpedicion") = TextBox5.Tag
            dtPresupuestoVenta.Rows(Linea_8 - 1)("Comprobante") = TextBox8.Text
            dtPresupuestoVenta.Rows(Linea_8 - 1)("Numero") = TextBox5.Text

            Linea_8 = 0
            EstadoDetalle8 = 0
        Else 'sino es un nuevo item

            ' Lin is the count plus one, so with two rows present the new row gets Lin 3 and is
            ' written at index 2; this relies on Rows.Add placing the new row last.
            Dim Fila As Integer = dtPresupuestoVenta.Rows.Count + 1
            Dim Nuevafila As DataRow = dtPresupuestoVenta.NewRow

            Nuevafila("Lin") = Fila
            dtPresupuestoVenta.Rows.Add(Nuevafila)

            ' Numero is Int64, so TextBox5.Text must convert to a number or the assignment throws;
            ' IMPORTE, FECHA, NROTICKET and MARCA are not set here and stay DBNull.
            dtPresupuestoVenta.Rows(Fila - 1)("CodComprobante") = TextBox8.Tag
            dtPresupuestoVenta.Rows(Fila - 1)("CodExpedicion") = TextBox5.Tag
            dtPresupuestoVenta.Rows(Fila - 1)("Comprobante") = TextBox8.Text
            dtPresupuestoVenta.Rows(Fila - 1)("Numero") = TextBox5.Text

        End If
    End Sub

    ''' <summary>
    ''' Rebuilds the quote grid style on each call; the key columns are not mapped, so they exist in
    ''' the table but are never displayed.
    ''' </summary>
    Private Sub MakeDataStylePresupuestoVenta()
        Dim ColumnStyle1 As System.Windows.Forms.DataGridBoolColumn

        'Crear el grisado para los subgrillas            
        Dim myTableStyle As New DataGridTableStyle
        myTableStyle.MappingName = "dtPresupuestoVenta"
        myTableStyle.AlternatingBackColor = Color.LightGray
        myTableStyle.AllowSorting = False

        Dim TextCol As DataGridTextBoxColumn

        TextCol = New DataGridTextBoxColumn
        TextCol.MappingName = "Lin"                 'Campo de la BD 
        TextCol.HeaderText = "N°"                     'Titulo de la columna 
        ' Width 0 hides Lin in the grid while keeping it in the table for renumbering.
        TextCol.Width = 0
        myTableStyle.GridColumnStyles.Add(TextCol)

        TextCol = New DataGridTextBoxColumn
        TextCol.MappingName = "Comprobante"                 'Campo de la BD 
        TextCol.HeaderText = "Comprobante"                     'Titulo de la columna 
        TextCol.Width = 150
        myTableStyle.GridColumnStyles.Add(TextCol)


        TextCol = New DataGridTextBoxColumn
        TextCol.MappingName = "Numero"                 'Campo de la BD 
        TextCol.HeaderText = "Número"                     'Titulo de la columna 
        TextCol.Width = 150
        myTableStyle.GridColumnStyles.Add(TextCol)

        TextCol = New DataGridTextBoxColumn
        TextCol.MappingName = "IMPORTE"                 'Campo de la BD 
        TextCol.HeaderText = "Importe"                     'Titulo de la columna 
        TextCol.Width = 85
        myTableStyle.GridColumnStyles.Add(TextCol)

        TextCol = New DataGridTextBoxColumn
        TextCol.MappingName = "FECHA"                 'Campo de la BD 
        TextCol.HeaderText = "Fecha"                     'Titulo de la columna 
        TextCol.Width = 80
        myTableStyle.GridColumnStyles.Add(TextCol)

        TextCol = New DataGridTextBoxColumn
        TextCol.MappingName = "NROTICKET"                 'Campo de la BD 
        TextCol.HeaderText = "Nro. Ticket"                     'Titulo de la columna 
        TextCol.Width = 150
        myTableStyle.GridColumnStyles.Add(TextCol)

        ' Check-box column for MARCA; with FalseValue 0 and TrueValue 1 a byte value maps to
        ' unchecked or checked.
        ColumnStyle1 = New DataGridBoolColumn() 'Para de Columnas de tipo bit()
        ColumnStyle1.MappingName = "MARCA"
        ColumnStyle1.HeaderText = "Marcar"
        ColumnStyle1.Width = 80
        ColumnStyle1.Alignment = HorizontalAlignment.Center
        ColumnStyle1.FalseValue = 0
        ColumnStyle1.TrueValue = 1
        ColumnStyle1.ReadOnly = False
        myTableStyle.GridColumnStyles.Add(ColumnStyle1)


        'Estilos para el subgrillado
        myTableStyle.SelectionBackColor = Color.SteelBlue
        myTableStyle.HeaderFont = New System.Drawing.Font("Microsoft Sans Serif", 8, FontStyle.Bold)


        ' The whole grid is read-only, so rows change only through the add, edit and delete
        ' routines.
        dgPresupuestoVenta.ReadOnly = True 'impedir que edite
        dgPresupuestoVenta.TableStyles.Clear()
        dgPresupuestoVenta.TableStyles.Add(myTableStyle)
        myTableStyle.AllowSorting = False
    End Sub

    ''' <summary>
    ''' Resets the quote editors and returns focus to the receipt box; called after each add, delete
    ''' or rejected duplicate.
    ''' </summary>
    Public Sub AgregarNuevoPresupuesto()
        TextBox8.Text = ""
        TextBox5.Text = ""
        TextBox8.Focus()
    End Sub

    ''' <summary>
    ''' Validates and stores the quote in the editors, then refreshes the grid, the detail and the
    ''' summary label.
    ''' </summary>
    Public Sub AgregarPresupuestoVenta()
        Dim i As Integer
        Dim k As Integer

        If TextBox8.Text = "" Then
            Mensaje("Ingrese un Comprobante", WinPopup1)
            TextBox8.Focus()
            Exit Sub
        End If

        If TextBox5.Text = "" Then
            Mensaje("Ingrese un Presupuesto de Venta", WinPopup1)
            TextBox5.Focus()
            Exit Sub
        End If

        ' Duplicates are checked only when appending; while editing, the row being replaced would
        ' otherwise match itself.
        If EstadoDetalle8 <> 2 Then 'si no esta en modo de modificacion
            For i = 0 To dtPresupuestoVenta.Rows.Count - 1
                ' A duplicate needs both the receipt text and the number to match; column names
                ' are found case-insensitively, and the Int64 Numero is compared against the box
                ' text.
                If dtPresupuestoVenta.Rows(i)("COMPROBANTE") = TextBox8.Text And dtPresupuestoVenta.Rows(i)("NUMERO") = TextBox5.Text Then
                    Mensaje("Este Presupuesto ya ha sido ingresado", WinPopup1)
                    AgregarNuevoPresupuesto()
                    Exit Sub
                End If
            Next
        End If

        MakeDataSetPresupuestoVenta()
        MakeDataStylePresupuestoVenta()
        dgPresupuestoVenta.DataSource = dtPresupuestoVenta
        If dtPresupuestoVenta.Rows.Count > 0 Then
            k = dtPresupuestoVenta.Rows.Count - 1
            Dim celda = New DataGridCell(k, 0)
            dgPresupuestoVenta.CurrentCell = celda
            ' TextBox2 is locked while any quote is listed, and unlocked again only when the list
            ' becomes empty.
            TextBox2.ReadOnly = True

        Else

            dgPresupuestoVenta.TableStyles.Clear()
            dgPresupuestoVenta.DataSource = Nothing
            TextBox2.ReadOnly = False

        End If
        ' CargarDetalle(1) runs after every accepted add or edit, once the table already holds the
        ' new row.
        CargarDetalle(1)
        AgregarNuevoPresupuesto()
        MostrarPresupuestos()

    End Sub

    ''' <summary>
    ''' Produces the same Label63 and CheckBox2 result as MostrarPresupuestos.
    ''' </summary>
    Private Sub TotalExpedicion()
        Dim i As Integer
        Label63.Text = ""
        If dtPresupuestoVenta.Rows.Count > 0 Then
            CheckBox2.Checked = True
            For i = 0 To dtPresupuestoVenta.Rows.Count - 1
                Label63.Text = Label63.Text & dtPresupuestoVenta.Rows(i)("NUMERO")
                If i <> dtPresupuestoVenta.Rows.Count - 1 Then
                    Label63.Text = Label63.Text & " - "
                End If
            Next
        Else
            CheckBox2.Checked = False
            Label63.Text = ""
        End If


    End Sub

    ''' <summary>
    ''' Deletes line Linea_8 after confirmation, renumbers Lin, and rebinds the grid whether or not
    ''' anything was removed.
    ''' </summary>
    Private Sub EliminarPresupuestoVenta()
        Dim NumItem As Integer
        Dim i As Integer
        If Not Linea_8 = 0 Then
            If MsgBox("¿Desea eliminar este Presupuesto de Venta?", MsgBoxStyle.YesNo + MsgBoxStyle.Question, "Venta") = MsgBoxResult.Yes Then

                NumItem = Linea_8 - 1
                ' Linea_8 is cleared before the delete, so a failed delete still leaves no line
                ' selected.
                Linea_8 = 0
                Try
                    ' A NumItem outside the table throws and is reported as "select a line"
                    ' instead of ending the routine.
                    dtPresupuestoVenta.Rows(NumItem).Delete()
                Catch ex As Exception
                    Mensaje("Seleccione una Linea!", WinPopup1)

                End Try

                For i = 0 To dtPresupuestoVenta.Rows.Count - 1
                    dtPresupuestoVenta.Rows(i)("Lin") = i + 1
                Next
                ' Leaves edit mode so a later save appends instead of overwriting a row whose
                ' index may have shifted.
                EstadoDetalle8 = 0
            Else
                ' On "No" only the highlight is removed; the row stays.
                dgPresupuestoVenta.UnSelect(dgPresupuestoVenta.CurrentRowIndex)
            End If

        End If

        If Not dtPresupuestoVenta.Rows.Count = 0 Then
            dgPresupuestoVenta.DataSource = dtPresupuestoVenta
            Dim n = dtPresupuestoVenta.Rows.Count - 1
            Dim celda = New DataGridCell(n, 0)
            dgPresupuestoVenta.CurrentCell = celda
            TextBox2.ReadOnly = True
        Else
            dgPresupuestoVenta.TableStyles.Clear()
            dgPresupuestoVenta.DataSource = Nothing
            TextBox2.ReadOnly = False

        End If
        AgregarNuevoPresupuesto()
        MostrarPresupuestos()

    End Sub

    ''' <summary>
    ''' Loads line Linea_8 (1-based) into the editors, keys into Tag and visible values into Text,
    ''' and enters edit mode so the next save replaces that line.
    ''' </summary>
    Private Sub CargarLineaPresupuestoVenta()


        TextBox8.Tag = dtPresupuestoVenta.Rows(Linea_8 - 1)("CodComprobante")
        TextBox5.Tag = dtPresupuestoVenta.Rows(Linea_8 - 1)("CodExpedicion")

        TextBox8.Text = dtPresupuestoVenta.Rows(Linea_8 - 1)("Comprobante")
        TextBox5.Text = dtPresupuestoVenta.Rows(Linea_8 - 1)("Numero")


        TextBox8.Focus()
        EstadoDetalle8 = 2

    End Sub

    ''' <summary>
    ''' Joins every quote number with " - ", so numbers 15 and 22 give "15 - 22"; CheckBox2 is
    ''' checked only while at least one quote is listed.
    ''' </summary>
    Private Sub MostrarPresupuestos()
        Dim i As Integer

        Label63.Text = ""
        If dtPresupuestoVenta.Rows.Count > 0 Then
            CheckBox2.Checked = True
            For i = 0 To dtPresupuestoVenta.Rows.Count - 1
                Label63.Text = Label63.Text & dtPresupuestoVenta.Rows(i)("NUMERO")
                If i <> dtPresupuestoVenta.Rows.Count - 1 Then
                    Label63.Text = Label63.Text & " - "
                End If
            Next
        Else
            CheckBox2.Checked = False
            Label63.Text = ""
        End If
    End Sub

#End Region
#End Region


End Class
End Namespace

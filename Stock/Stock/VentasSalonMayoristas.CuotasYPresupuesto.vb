' Manages three grids of a wholesale sale form: sale lines in detVentas, instalments in
' detCobranza and linked quotes in dtPresupuestoVenta. Lines are loaded into entry controls,
' checked, and written back. For instalments and quotes, a load routine sets a state flag
' (EstadoDetalle2, EstadoDetalle8) to 2 and keeps a 1-based row index (Linea_2, Linea_8). The
' matching MakeDataSet routine then overwrites that row and resets both values; otherwise it
' appends a row. Sale lines share their Lin number with package rows in dtEnvase, so deleting or
' renumbering a line updates both tables together.
Imports BD.BasedeDatos
Imports Funcion.Funciones
Imports WinPopup.WinPopup
Imports System.Data.Odbc
Imports BD.TablasTemporales
Imports System.Drawing.Font
Imports System.Math
Imports Stock.Principal

Namespace Stock
Partial Public Class VentasSalonMayoristas
    Inherits System.Windows.Forms.Form
    ''' <summary>
    ''' Copies the 1-based line Linea of detVentas into the entry controls. EstadoDetalle = 2 marks
    ''' that an existing line is being edited, which EliminarDetalle checks before removing its
    ''' package rows.
    ''' </summary>
    Private Sub CargarLinea()

        TextBox9.Tag = detVentas.Rows(Linea - 1).Item("CodProducto")
        TextBox9.Text = detVentas.Rows(Linea - 1).Item("CodigoBarra")
        Dim Descri As String = detVentas.Rows(Linea - 1).Item("Descripcion")
        ' Keeps only the description text before the first carriage return or line feed, so a
        ' multi-line description shows its first line.
        TextBox10.Text = Descri.Substring(0, Descri.IndexOfAny("" & Chr(13) & Chr(10) & ""))
        Dim cantidadMinima As Decimal
        Dim Cantidad As Decimal
        Dim cantidadEnvase As Decimal
        Dim precioventa As Decimal
        Dim exenta As Decimal
        Dim gravada As Decimal
        Cantidad = detVentas.Rows(Linea - 1).Item("CantidadBruta")
        cantidadMinima = detVentas.Rows(Linea - 1).Item("CantidadMinima")
        cantidadEnvase = detVentas.Rows(Linea - 1).Item("CantidadEnvase")

        Dim pesoprom As Decimal
        pesoprom = detVentas.Rows(Linea - 1).Item("Cantidad")

        precioventa = detVentas.Rows(Linea - 1).Item("Precioventabruto")
        exenta = detVentas.Rows(Linea - 1).Item("Exenta")
        gravada = detVentas.Rows(Linea - 1).Item("Gravada")

        TxtMoneda33.TextoSQL(Cantidad)
        TxtMoneda35.TextoSQL(cantidadMinima)
        ' The Tag carries the package quantity alongside the minimum shown in the control;
        ' agregarDetalle later replaces both with its own weight figures.
        TxtMoneda35.Tag = cantidadEnvase
        TxtMoneda3.TextoSQL(pesoprom)
        TxtMoneda4.TextoSQL(precioventa)
        TxtMoneda5.TextoSQL(exenta)
        TxtMoneda6.TextoSQL(gravada)
        TextBox9.Focus()
        EstadoDetalle = 2
        ' Leaves dtEnvase's default view showing only this line's packages for this product, which
        ' is the view agregarDetalle sums when it checks weight.
        dtEnvase.DefaultView.RowFilter = "Lin = " & Linea & " and CodProducto = " & TextBox9.Tag

        ' Product and quantity are locked while an existing line is edited.
        TextBox9.ReadOnly = True
        TxtMoneda3.ReadOnly = True

    End Sub
    ''' <summary>
    ''' Validates the entry controls, checks the average weight against the product's limits, then
    ''' rebuilds the detail grid, selects its last row and refreshes the package summary. Any failed
    ''' check shows a message, moves focus to the offending control and leaves the tables untouched.
    ''' </summary>
    Public Sub agregarDetalle()
        If TextBox9.Text = "" Then
            Mensaje("Ingrese el Producto", WinPopup1)
            TextBox9.Focus()
            Exit Sub
        End If

        ' Blank quantity or price become 0 so the CDec conversions below cannot fail on empty
        ' text.
        If TxtMoneda3.Text = "" Then TxtMoneda3.Text = 0
        If TxtMoneda4.Text = "" Then TxtMoneda4.Text = 0
        If CDec(TxtMoneda3.Text) <= 0 Then
            Mensaje("Ingrese la cantidad", WinPopup1)
            txtFocus.Text = "nolimpia"
            TxtMoneda3.Focus()
            Exit Sub
        End If

        If CDec(TxtMoneda4.Text) = 0 Then
            Mensaje("Ingrese el Precio", WinPopup1)
            txtFocus.Text = "nolimpia"
            TxtMoneda4.Focus()
            Exit Sub
        End If

        ''''VALIDADOR DE PESO''''''
        Dim PesoMinimo As Decimal
        Dim PesoMaximo As Decimal
        Dim PesoProm As Decimal
        Dim CantElementos As Integer
        Dim TotalCantidadEnvases As Decimal = 0

        Try
            ' Both limits come from funcion.Descripcion_Tabla for the product code in TextBox9.Tag
            ' and the company. Any exception from here to the end of the Try lands in the Catch,
            ' which zeroes TxtMoneda35 and its Tag and lets the line through unchecked.
            PesoMinimo = funcion.Descripcion_Tabla("''), (PESOMINIMO", "PRODUCTOS", "CODPRODUCTO", Val(TextBox9.Tag), EmpCodigo)
            PesoMaximo = funcion.Descripcion_Tabla("''), (PESOMAXIMO", "PRODUCTOS", "CODPRODUCTO", Val(TextBox9.Tag), EmpCodigo)

            ' La grilla dgEnvase se carga en cada cambio de envase, el dataTable dtEnvase almacena toda la 
            ' información de envases cargados, positivos o negativos 
            ' También se carga cuando se carga la linea. El problema de esto es que acumula y puede haber descargas que no tengan esto en cuenta
            For CantElementos = 0 To dtEnvase.DefaultView.Count - 1
                'si el envase controla peso lo agrega
                If dtEnvase.DefaultView.Item(CantElementos).Item("ControlarPeso") = 1 Then
                    ' Only package rows flagged ControlarPeso = 1 in the current filtered view add
                    ' to the divisor.
                    TotalCantidadEnvases = TotalCantidadEnvases + dtEnvase.DefaultView.Item(CantElementos).Item("Cantidad")
                End If
            Next
            TxtMoneda35.TextoSQL(PesoMinimo)

            ' With a minimum weight set and no weighed packages, the divisor becomes 1, so the
            ' whole quantity is treated as one unit's weight.
            If PesoMinimo > 0 Then
                If TotalCantidadEnvases = 0 Then
                    TotalCantidadEnvases = 1
                End If
            End If
            TxtMoneda35.Tag = TotalCantidadEnvases
            ' Example: quantity 50 with weighed packages of 3 and 2 gives 50 / 5 = 10. With limits
            ' 8 and 12 that passes; with a minimum of 11 it is rejected. If the minimum is 0 and
            ' no package is weighed, the divisor stays 0, Decimal division throws, and the Catch
            ' path runs.
            PesoProm = CDec(TxtMoneda3.Text) / (TotalCantidadEnvases)
            'si existen los datos de pesos máximos y pesos mínimos los tien encuenta para el cálculo si no da error y expercuta el catch
            If PesoMinimo > 0 Or PesoMaximo > 0 Then
                'si el peso promedio está dentor o fuera de los límites impide continuar. Para que no impida continuar quitar el exit sub
                If PesoProm < PesoMinimo Or (PesoMaximo > 0 And PesoProm > PesoMaximo) Then
                    MsgBox("El peso promedio no está dentro del márgen especificado", MsgBoxStyle.Critical, "Ventas")
                    TxtMoneda33.Focus()
                    Exit Sub

                End If
            End If
            'si el try funciona hay peso promedio y se calcula si el try da un error no hay peso promedio y salta el catch terminando en 0
        Catch ex As Exception
            TxtMoneda35.TextoSQL(0)
            TxtMoneda35.Tag = 0
        End Try

        '''FIN VALIDADOR DE PESO''''''


        MakeDataSet()
        MakeDataStyle()
        dgDetalle.DataSource = detVentas
        ' The entry controls are cleared only after every check has passed.
        limpiarDetalle()

        ' When lines remain, the cursor goes to the last one and TextBox6 and TxtMoneda1 become
        ' read-only. With no rows the grid is unbound and its styles are dropped.
        If detVentas.Rows.Count > 0 Then
            ' Seleccionar ultima row
            Dim newCell As DataGridCell = New DataGridCell(detVentas.Rows.Count - 1, 0)
            dgDetalle.CurrentCell = newCell
            TextBox6.ReadOnly = True
            TxtMoneda1.ReadOnly = True
        Else
            dgDetalle.TableStyles.Clear()
            dgDetalle.DataSource = Nothing
        End If
        ResumenEnvase()

    End Sub
    ''' <summary>
    ''' Linea = 0 means no line is selected, and the user is asked to clear the whole sale: lines,
    ''' packages, instalments and quotes. Otherwise only line Linea is removed and the remaining
    ''' lines are renumbered.
    ''' </summary>
    Private Sub EliminarDetalle()

        Dim i As Integer
        Dim j As Integer
        Dim linAnterior As String
        Dim linNueva As String

        If Linea = 0 Then
            Dim resp As Integer = MsgBox("¿Desea eliminar todo el detalle?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, "Venta")
            ' A result of 6 is Yes in MsgBoxResult; any other answer leaves everything as it was.
            If resp = 6 Then

                limpiarDetalle()
                detCobranza.Rows.Clear()
                dtPresupuestoVenta.Rows.Clear()
                detVentas.Rows.Clear()
                dtEnvase.Rows.Clear()
                DgCuotas.TableStyles.Clear()
                DgCuotas.DataSource = Nothing

                dgPresupuestoVenta.TableStyles.Clear()
                dgPresupuestoVenta.DataSource = Nothing
                dgDetalle.TableStyles.Clear()
                dgDetalle.DataSource = Nothing
                dgEnvase.TableStyles.Clear()
                dgEnvase.DataSource = Nothing
                ' Totals are recomputed and TextBox6 is reopened for input once the sale is empty.
                MakeTotales()
                TextBox6.Enabled = True
                TextBox6.ReadOnly = False
                TextBox2.Focus()
                ResumenEnvase()
                Exit Sub
            End If

        Else
            Dim resp As Integer = MsgBox("¿Desea eliminar este detalle?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, "Venta")
            If resp = 6 Then

                i = Linea - 1
                ' Linea is reset before deleting, so a later call does not reuse the removed
                ' line's index.
                Linea = 0
                Try
                    If EstadoDetalle = 2 Then
                        'Se filtra datatable de envase para borrar los valores correspondientes a la linea q se va a borrar
                        dtEnvase.DefaultView.RowFilter = "Lin = " & (i + 1) & " and CodProducto = " & TextBox9.Tag

                        'extrae fila por fila del grid hasta limpiar todo el filtro
                        For j = 0 To dtEnvase.DefaultView.Count - 1
                            ' The filtered view shrinks after each Delete, so index 0 is removed
                            ' on every pass; the loop count was taken before the first deletion
                            ' and matches the rows to remove.
                            dtEnvase.DefaultView.Delete(0)
                        Next
                    End If
                    'Borrar las lineas del datatable
                    detVentas.Rows(i).Delete()
                Catch ex As Exception
                    MsgBox(ex.ToString)
                    Mensaje("Seleccione una linea!", WinPopup1)
                End Try

                'Renumerar  lineas del grid VentaEncabezado 
                For i = 0 To detVentas.Rows.Count - 1
                    linAnterior = detVentas.Rows(i).Item("Lin")
                    linNueva = i + 1

                    For j = 0 To dtEnvase.Rows.Count - 1 ' Renumerar  lineas del grid Ventas
                        If dtEnvase.Rows(j).Item("Lin") = linAnterior Then dtEnvase.Rows(j).Item("Lin") = linNueva
                    Next

                    detVentas.Rows(i).Item("Lin") = linNueva
                Next

                EstadoDetalle = 0
                MakeTotales()

                ' TextBox6 is editable again only when no line remains.
                If detVentas.Rows.Count = 0 Then
                    TextBox6.Enabled = True
                    TextBox6.ReadOnly = False
                Else
                    TextBox6.Enabled = False
                End If
            Else
                ' On No, the selection is dropped and focus returns to the product entry;
                ' agregarNuevoDetalle still runs for both answers.
                dgDetalle.UnSelect(dgDetalle.CurrentRowIndex)
                TextBox9.Focus()
            End If
            agregarNuevoDetalle()
        End If
        ' The grid is rebound after the change and the cursor moves to the last line, or the grid
        ' is emptied when no line is left.
        If detVentas.Rows.Count <> 0 Then
            dgDetalle.DataSource = detVentas
            Dim newCell As DataGridCell = New DataGridCell(detVentas.Rows.Count - 1, 0)
            dgDetalle.CurrentCell = newCell
        Else
            dgDetalle.TableStyles.Clear()
            dgDetalle.DataSource = Nothing
        End If
        ResumenEnvase()
        TextBox9.Focus()

    End Sub
    ''' <summary>
    ''' Rebuilds the instalment table from the stored instalments of the sale numbered in TextBox1.
    ''' Each stored row is pushed through the entry controls and then written by
    ''' MakeDataSetCobranza, the same path a manual entry takes.
    ''' </summary>
    Public Sub CargaFacturaCobrar()
        Dim dt As DataTable
        detCobranza.Rows.Clear()
        dt = sentVentas.DsRecorrerCuotas(Val(TextBox1.Text))
        LimpiaFormaPago()
        Limpiardetallepago()
        Try
            Dim i As Integer
            For i = 0 To dt.Rows.Count - 1
                TxtMoneda16.Text = Val(dt.Rows(i).Item("cuota"))
                TxtMoneda13.Text = CDec(dt.Rows(i).Item("IMPORTE"))
                TextBox25.Text = dt.Rows(i).Item("VENCIMIENTO")
                ' Passes the importe through TextoSQL so the control holds it in its own format
                ' before MakeDataSetCobranza copies the text.
                TxtMoneda13.TextoSQL(TxtMoneda13.Text)

                MakeDataSetCobranza()
                LimpiaFormaPago()
            Next


        Catch ex As Exception
            MsgBox(ex.ToString)

        Finally
            ' The grid style is applied in Finally, so it is set even if reading a stored row
            ' fails.
            MakeDataStyleCobranza()

        End Try
    End Sub
    ''' <summary>
    ''' Splits the total in TxtMoneda12 into NumericUpDown1.Value instalments. The first is due on
    ''' the date in TextBox22 and each later one frecuencia days after the previous. Nothing is
    ''' generated when that date is not valid.
    ''' </summary>
    Private Sub GeneraCuotas()
        'Limpiar Detalle de Pago
        Limpiardetallepago()
        If Not IsDate(TextBox22.Text) Then Exit Sub
        Dim f_vencimiento As Date, importex As Decimal, importec As Decimal, importe As Decimal
        f_vencimiento = TextBox22.Text
        ' With 0 or 1 instalments a single row holds the whole total, numbered with the spinner
        ' value. importec stays 0, so the rounding adjustment below is skipped.
        If NumericUpDown1.Value = 0 Or NumericUpDown1.Value = 1 Then
            importex = TxtMoneda12.Text
            TxtMoneda16.Text = NumericUpDown1.Value
            TxtMoneda13.TextoSQL(importex)
            TextBox25.Text = f_vencimiento
            MakeDataSetCobranza()
            LimpiaFormaPago()
        Else
            importec = 0 'Inicializa el valor en 0 para ir acumulando las cuotas

            'calcula el importe a pagar
            Dim importeTotal As Decimal = TxtMoneda12.Text
            ' Each share is rounded to canDecimales places with Math.Round, whose default rounds
            ' midpoints to even, so the shares may not add up to the total.
            importex = Round(importeTotal / NumericUpDown1.Value, canDecimales)
            Dim z As Integer
            Dim limitezonzo As Integer = Convert.ToInt32(NumericUpDown1.Value())

            ' importec adds up the rounded shares so the difference from the total can be settled
            ' afterwards.
            For z = 1 To limitezonzo
                TxtMoneda16.Text = z
                TxtMoneda13.TextoSQL(importex)
                TextBox25.Text = f_vencimiento
                f_vencimiento = f_vencimiento.AddDays(Convert.ToDouble(frecuencia))
                importec = importec + importex
                MakeDataSetCobranza() 'Ingresa la cuota en el DataTable
                LimpiaFormaPago()
            Next
        End If
        'Ajusta el importe en al última cuota
        If importec > 0 Then
            ' Example with 2 decimals. A total of 200 in 3 instalments gives 66.67 each, which
            ' adds up to 200.01, so the last becomes 66.66. A total of 100 gives 33.33 each, which
            ' adds up to 99.99, so the first becomes 33.34. The last row is taken as index
            ' NumericUpDown1.Value - 1, counting from the first row of detCobranza.
            If importec > CDec(TxtMoneda12.Text) Then
                importe = detCobranza.Rows(Convert.ToInt32(NumericUpDown1.Value - 1))("Importe")
                'si sobra quitamos el sobrante 
                TxtMoneda13.TextoSQL(importe - (importec - CDec(TxtMoneda12.Text)))
                detCobranza.Rows(Convert.ToInt32(NumericUpDown1.Value - 1))("Importe") = TxtMoneda13.Text
            Else
                importe = detCobranza.Rows(0)("Importe")
                'si falta agregamos a la primer cuota
                TxtMoneda13.TextoSQL(importe + (CDec(TxtMoneda12.Text) - importec))
                detCobranza.Rows(0)("Importe") = TxtMoneda13.Text
            End If
        End If
        MakeDataStyleCobranza()
        DgCuotas.DataSource = detCobranza
        MakeTotalesCobranza()
        LimpiaFormaPago()

    End Sub

    ''' <summary>
    ''' Creates the empty instalment table. Importe and Vencimiento are string columns, so the grid
    ''' shows them exactly as the entry controls formatted them. The table name must stay
    ''' detCobranza for MakeDataStyleCobranza's style to match.
    ''' </summary>
    Private Sub MakeTableFpago()
        detCobranza = New DataTable("detCobranza")
        Dim ColLin As New DataColumn("Lin", GetType(Int64))
        Dim ColCuota As New DataColumn("Cuota", GetType(Int64))
        Dim ColVencimiento As New DataColumn("Vencimiento", GetType(String))
        Dim ColImporte As New DataColumn("Importe", GetType(String))
        detCobranza.Columns.Add(ColLin)
        detCobranza.Columns.Add(ColCuota)
        detCobranza.Columns.Add(ColImporte)
        detCobranza.Columns.Add(ColVencimiento)
    End Sub

    Private Sub MakeDataSetCobranza()
        Dim cantidadDatosEnDetVentas As Integer
        ' EstadoDetalle2 = 2 is set by CargarLinea2: the row Linea_2 is overwritten in place and
        ' the edit state is cleared. Otherwise a row is appended.
        If EstadoDetalle2 = 2 Then
            detCobranza.Rows(Linea_2 - 1).Item("Cuota") = TxtMoneda16.Text
            detCobranza.Rows(Linea_2 - 1).Item("Vencimiento") = TextBox25.Text
            detCobranza.Rows(Linea_2 - 1).Item("Importe") = TxtMoneda13.Text
            Linea_2 = 0
            EstadoDetalle2 = 0

        Else
            ' A new row's Lin is its 1-based position; a blank instalment number falls back to
            ' that same position.
            cantidadDatosEnDetVentas = detCobranza.Rows.Count + 1
            Dim dr2 As DataRow
            dr2 = detCobranza.NewRow
            dr2.Item("Lin") = cantidadDatosEnDetVentas
            detCobranza.Rows.Add(dr2)
            detCobranza.Rows(cantidadDatosEnDetVentas - 1).Item("Cuota") = IIf(TxtMoneda16.Text = "", cantidadDatosEnDetVentas, TxtMoneda16.Text)
            detCobranza.Rows(cantidadDatosEnDetVentas - 1).Item("Vencimiento") = TextBox25.Text
            detCobranza.Rows(cantidadDatosEnDetVentas - 1).Item("Importe") = TxtMoneda13.Text
        End If
    End Sub
    Private Sub MakeDataStyleCobranza()
        Dim TS5 As New DataGridTableStyle
        ' MappingName must equal the DataTable's name or the grid ignores the style; Lin is left
        ' out of the style and is not shown.
        TS5.MappingName = "detCobranza"
        TS5.AlternatingBackColor = System.Drawing.Color.LightGray
        TS5.AllowSorting = False

        Dim ColumnTextStyle251 As New DataGridTextBoxColumn '-> detcobranza
        ColumnTextStyle251.MappingName = "Cuota"
        ColumnTextStyle251.HeaderText = "Cuota N°"
        ColumnTextStyle251.Width = 100

        TS5.GridColumnStyles.Add(ColumnTextStyle251)

        ColumnTextStyle251 = New DataGridTextBoxColumn '-> detcobranza
        ColumnTextStyle251.MappingName = "Vencimiento"

        ColumnTextStyle251.HeaderText = "Vencimiento"
        ColumnTextStyle251.Width = 150
        TS5.GridColumnStyles.Add(ColumnTextStyle251)

        ColumnTextStyle251 = New DataGridTextBoxColumn '-> detcobranza
        ColumnTextStyle251.MappingName = "Importe"
        ColumnTextStyle251.HeaderText = "Importe"
        ColumnTextStyle251.Alignment = HorizontalAlignment.Right
        ColumnTextStyle251.Width = 200
        TS5.GridColumnStyles.Add(ColumnTextStyle251)

        TS5.SelectionBackColor = System.Drawing.Color.PaleGreen
        DgCuotas.ReadOnly = True
        ' Existing styles are cleared first, so repeated calls do not add duplicate styles for
        ' detCobranza.
        DgCuotas.TableStyles.Clear()
        DgCuotas.TableStyles.Add(TS5)
    End Sub
    ''' <summary>
    ''' Blanks the three instalment entry controls.
    ''' </summary>
    Private Sub agregarcuotas()

        TxtMoneda16.Text = ""
        TextBox25.Text = ""
        TxtMoneda13.Text = ""
    End Sub
    ''' <summary>
    ''' Loads instalment Linea_2 into the entry controls and sets EstadoDetalle2 = 2, so the next
    ''' MakeDataSetCobranza overwrites it instead of appending.
    ''' </summary>
    Private Sub CargarLinea2()
        Dim cantidad As Integer
        Dim importe As Decimal
        cantidad = Val(detCobranza.Rows(Linea_2 - 1).Item("Cuota"))
        importe = detCobranza.Rows(Linea_2 - 1).Item("Importe")
        TxtMoneda16.TextoSQL(cantidad)
        TextBox25.Text = detCobranza.Rows(Linea_2 - 1).Item("Vencimiento")
        TxtMoneda13.TextoSQL(importe)
        TxtMoneda16.Focus()
        EstadoDetalle2 = 2

    End Sub
    ''' <summary>
    ''' Requires a numeric, non-zero amount and a valid due date before writing the instalment.
    ''' After writing, the grid is rebound and the cursor moves to the last row.
    ''' </summary>
    Private Sub agregarNuevaCuota()
        If Not IsNumeric(TxtMoneda13.Text) Then
            Mensaje("Debe cargar importe de Cuota", WinPopup1)
            Exit Sub
        End If
        If CDec(TxtMoneda13.Text) = 0 Then
            Mensaje("Debe cargar importe de Cuota", WinPopup1)
            Exit Sub
        End If
        If Not IsDate(TextBox25.Text) Then
            Mensaje("Ingrese Fecha de Vencimiento", WinPopup1)
            TextBox25.Focus()
            Exit Sub
        End If
        MakeDataSetCobranza()
        MakeDataStyleCobranza()
        DgCuotas.DataSource = detCobranza
        If detCobranza.Rows.Count > 0 Then
            ' Seleccionar ultima row
            Dim newCell As DataGridCell = New DataGridCell(detCobranza.Rows.Count - 1, 0)
            DgCuotas.CurrentCell = newCell
        Else
            DgCuotas.TableStyles.Clear()
            DgCuotas.DataSource = Nothing
        End If
        MakeTotalesCobranza()
    End Sub
    ''' <summary>
    ''' Runs before saving. With cmdGrabar disabled, the panels are switched off and Panel1 is
    ''' shown. Otherwise the sale is forced to RadioButton1 when Validar_Tabla finds the client in
    ''' VENTASCONFIG or TextBox3 holds "80". In all other cases the user is asked about a credit
    ''' sale.
    ''' </summary>
    Private Sub VerificaContadoCredito()
        If cmdGrabar.Enabled = False Then
            DeshabilitarPaneles()
            Panel1.Visible = True

        Else
            If funcion.Validar_Tabla("CLIENTE", "VENTASCONFIG", "CLIENTE", TextBox2.Tag, EmpCodigo) > 0 Or TextBox3.Text = "80" Then
                RadioButton1.Checked = True
                cmdGrabar.Focus()
                Exit Sub
            Else
                Dim resp As MsgBoxResult = MsgBox("¿Desea Grabar la venta Crédito?", MsgBoxStyle.Question + MsgBoxStyle.YesNoCancel, "Venta")
                ' The answers are compared as MsgBoxResult numbers: 2 is Cancel, which returns to
                ' the product entry, and 6 is Yes. Any other answer, which is No here, selects
                ' RadioButton1.
                If resp = 2 Then
                    TextBox9.Focus()
                ElseIf resp = 6 Then
                    RadioButton2.Checked = True

                    ' Existing instalments set the count and the first due date so GeneraCuotas
                    ' recreates the same plan. A new, unnumbered sale instead uses cantidadcuotas
                    ' and a first due date frecuencia days after Fecha1.
                    If detCobranza.Rows.Count > 0 Then
                        NumericUpDown1.Value = detCobranza.Rows.Count 'cantidaddecuotas
                        TextBox22.Text = detCobranza.Rows(0)("VENCIMIENTO")
                        MakeTotalesCobranza()
                    Else
                        If TextBox1.Text = "" Then
                            NumericUpDown1.Value = cantidadcuotas
                            TextBox22.Text = Fecha1.FechaDate.AddDays(Convert.ToDouble(frecuencia))
                        Else
                            ' A saved sale with no instalments gets 0 and no due date, so
                            ' GeneraCuotas generates none.
                            NumericUpDown1.Value = 0
                            TextBox22.ResetText()
                        End If

                    End If
                    ' GeneraCuotas re-splits the total with these settings and replaces any
                    ' instalments loaded before.
                    GeneraCuotas()
                    cmdGrabar.Focus()
                Else
                    RadioButton1.Checked = True
                    cmdGrabar.Focus()

                End If

            End If
        End If

    End Sub

    ''' <summary>
    ''' Rebuilds the quote list for the sale numbered in TextBox1. Each stored quote passes through
    ''' TextBox8 and TextBox5 (text and Tag), is written by MakeDataSetPresupuestoVenta and is
    ''' followed by AgregarNuevoPresupuesto. MostrarPresupuestos runs once all quotes are loaded.
    ''' </summary>
    Public Sub CargaPresupuestoVenta()
        dtPresupuestoVenta.Rows.Clear()
        Dim dt As DataTable
        dt = sentVentas.DsRecorrerPresupuestoVenta(Val(TextBox1.Text))
        LimpiarPresupuestoVenta()
        Try
            Dim i As Integer
            For i = 0 To dt.Rows.Count - 1
                TextBox8.Text = dt.Rows(i).Item("COMPROBANTE")
                TextBox8.Tag = dt.Rows(i).Item("CODCOMPROBANTE")
                TextBox5.Text = dt.Rows(i).Item("NUMPRESUPUESTO")
                TextBox5.Tag = dt.Rows(i).Item("CODPRESUPUESTO")
                MakeDataSetPresupuestoVenta()
                AgregarNuevoPresupuesto()

            Next
        Catch ex As Exception
            MsgBox(ex.ToString)
        Finally
            ' The style is applied in Finally, so the grid is styled even when a row fails
            ' partway.
            MakeDataStylePresupuestoVenta()

        End Try
        MostrarPresupuestos()
    End Sub

    Private Sub MakeTablePresupuestoVenta()
        dtPresupuestoVenta = New DataTable("dtPresupuestoVenta")
        Dim ColLin As New DataColumn("Lin", GetType(Int64))
        Dim ColCodPresupuestoVenta As New DataColumn("CodPresupuestoVenta", GetType(Int64))
        Dim ColCodComprobante As New DataColumn("CodComprobante", GetType(Int64))
        Dim ColComprobante As New DataColumn("Comprobante", GetType(String))
        ' The column is named Numero and is typed Int64, so the text written into it from TextBox5
        ' must convert to a whole number.
        Dim ColCodPresupuesto As New DataColumn("Numero", GetType(Int64))
        dtPresupuestoVenta.Columns.Add(ColLin)
        dtPresupuestoVenta.Columns.Add(ColCodPresupuestoVenta)
        dtPresupuestoVenta.Columns.Add(ColCodComprobante)
        dtPresupuestoVenta.Columns.Add(ColComprobante)
        dtPresupuestoVenta.Columns.Add(ColCodPresupuesto)

    End Sub

    ''' <summary>
    ''' Same overwrite-or-append rule as the instalments. When EstadoDetalle8 = 2 the row Linea_8 is
    ''' updated and the edit state cleared; otherwise a row is appended with Lin set to its 1-based
    ''' position.
    ''' </summary>
    Private Sub MakeDataSetPresupuestoVenta()
        Dim dr4 As DataRow
        Dim cantElem As Integer
        If EstadoDetalle8 = 2 Then
            dtPresupuestoVenta.Rows(Linea_8 - 1).Item("CodComprobante") = TextBox8.Tag
            dtPresupuestoVenta.Rows(Linea_8 - 1).Item("CodPresupuestoVenta") = TextBox5.Tag
            dtPresupuestoVenta.Rows(Linea_8 - 1).Item("Comprobante") = TextBox8.Text
            dtPresupuestoVenta.Rows(Linea_8 - 1).Item("Numero") = TextBox5.Text
            Linea_8 = 0
            EstadoDetalle8 = 0
        Else
            cantElem = dtPresupuestoVenta.Rows.Count + 1
            dr4 = dtPresupuestoVenta.NewRow
            dr4.Item("Lin") = cantElem
            dtPresupuestoVenta.Rows.Add(dr4)
            dtPresupuestoVenta.Rows(cantElem - 1).Item("CodComprobante") = TextBox8.Tag
            dtPresupuestoVenta.Rows(cantElem - 1).Item("CodPresupuestoVenta") = TextBox5.Tag
            dtPresupuestoVenta.Rows(cantElem - 1).Item("Comprobante") = TextBox8.Text
            dtPresupuestoVenta.Rows(cantElem - 1).Item("Numero") = TextBox5.Text
        End If
    End Sub

End Class
End Namespace

' Drives the detail grid of a production-order form: product lines are typed into the entry
' fields, checked and priced, then stored as rows of the in-memory table detAjustes, which is
' bound to dgDetalle. A product code entered in TextBox9 is checked against the PRODUCTOS table
' when the field is validated, and duplicates already in the grid are rejected. The product's
' costs are then converted into the form's currency. MakeDataSet either appends the fields as a
' new row or overwrites the row CargarLinea loaded, depending on EstadoDetalle. MakeTable must
' build detAjustes before any row is added, and MakeDataStyle's mapping names must match its table
' and column names.
Imports System.Drawing.Printing
Imports CrystalDecisions.Shared
Imports CrystalDecisions.CrystalReports.Engine
Imports System.Data.SqlClient

Namespace Stock
Partial Public Class Ordenfabricacion
    Inherits System.Windows.Forms.Form
    ''' <summary>
    ''' Product rows come from ProductoDatos on this object in TextBox9_Validated, so it has to be
    ''' assigned before any product code is validated.
    ''' </summary>
    Private sentOrdenFabricacion As SentOrdenfabricacion.Ordenfabricacion

    ''' <summary>
    ''' One-based position of the grid row being edited; CargarLinea and MakeDataSet index
    ''' detAjustes with Linea - 1, and MakeDataSet sets it back to 0 once the edited row is written.
    ''' </summary>
    Dim Linea As Integer
    ''' <summary>
    ''' Set to 2 by CargarLinea while an existing row is loaded into the fields and back to 0 by
    ''' MakeDataSet; 2 makes MakeDataSet overwrite row Linea instead of appending, and any value
    ''' other than 0 or 2 skips the duplicate check in TextBox9_Validated.
    ''' </summary>
    Dim EstadoDetalle As Integer
    ''' <summary>
    ''' Detail rows behind dgDetalle; its table name "detAjustes" is what the grid style's
    ''' MappingName points at.
    ''' </summary>
    Dim detAjustes As DataTable
    ''' <summary>
    ''' Result of the last product lookup; only its first row is ever read.
    ''' </summary>
    Dim dtDatos As DataTable
    ''' <summary>
    ''' costo, cotiproducto and cotizacion are scratch values for the currency conversion in
    ''' TextBox9_Validated and carry nothing between calls.
    ''' </summary>
    Dim costo As Decimal
    Dim cotiproducto As Decimal
    Dim cotizacion As Decimal
    ''' <summary>
    ''' Digit count used to round the line total shown in TxtMoneda6 when rows are reloaded.
    ''' </summary>
    Dim Candecimales As Integer

    Friend WithEvents WinPopup1 As WinPopup.WinPopup
    Friend WithEvents TextBox7 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox2 As System.Windows.Forms.TextBox
    Friend WithEvents TxtMoneda1 As TxtMoneda.TxtMoneda
    Friend WithEvents TextBox1 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox5 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox8 As System.Windows.Forms.TextBox
    Friend WithEvents TxtMoneda5 As TxtMoneda.TxtMoneda
    Friend WithEvents TextBox11 As System.Windows.Forms.TextBox
    Friend WithEvents cmdNuevo As System.Windows.Forms.Button
    Friend WithEvents cmdGrabar As System.Windows.Forms.Button
    Friend WithEvents TextBox6 As System.Windows.Forms.TextBox
    Friend WithEvents TxtMoneda19 As TxtMoneda.TxtMoneda
    Friend WithEvents TxtMoneda18 As TxtMoneda.TxtMoneda
    Friend WithEvents Label29 As System.Windows.Forms.Label
    Friend WithEvents TxtMoneda6 As TxtMoneda.TxtMoneda
    Friend WithEvents TxtMoneda4 As TxtMoneda.TxtMoneda
    Friend WithEvents TxtMoneda3 As TxtMoneda.TxtMoneda
    Friend WithEvents TextBox9 As System.Windows.Forms.TextBox
    Friend WithEvents Volcar2 As System.Windows.Forms.PictureBox
    Friend WithEvents Volcar1 As System.Windows.Forms.PictureBox
    Friend WithEvents Borrar2 As System.Windows.Forms.PictureBox
    Friend WithEvents Borrar1 As System.Windows.Forms.PictureBox
    Friend WithEvents dgDetalle As System.Windows.Forms.DataGrid
    Friend WithEvents txtFocus As System.Windows.Forms.TextBox
    Friend WithEvents Fecha1 As Fecha.Fecha
    Friend WithEvents TxtMoneda15 As TxtMoneda.TxtMoneda
    Friend WithEvents TextBox10 As System.Windows.Forms.TextBox

    ''' <summary>
    ''' The product's currency code is read from TextBox10.Tag, so this must run after that Tag is
    ''' set. When Descripcion_Tabla returns True for that currency, TxtMoneda15 and TxtMoneda18 show
    ''' CANDECIMALESIMPORTE decimals; otherwise they show whole numbers.
    ''' </summary>
    Public Sub DecimalCotizacionProducto()
        Dim CodigoMonedaProducto As String
        CodigoMonedaProducto = TextBox10.Tag
        If funcion.Descripcion_Tabla("DECIMALES", "MONEDA", "CODMONEDA", CodigoMonedaProducto, _
        EmpCodigo) Then
            TxtMoneda15.TxtMonedaDecimales = CANDECIMALESIMPORTE
            TxtMoneda18.TxtMonedaDecimales = CANDECIMALESIMPORTE
        Else
            TxtMoneda15.TxtMonedaDecimales = 0
            TxtMoneda18.TxtMonedaDecimales = 0
        End If
    End Sub

    ''' <summary>
    ''' The toolbar handlers down to cmdBuscar_Click only forward to the routine of the same name,
    ''' so changes in behaviour belong in those routines.
    ''' </summary>
    Private Sub cmdNuevo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdNuevo.Click
        Nuevo()
    End Sub

    Private Sub cmdModificar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdModificar.Click
        Modificar()
    End Sub

    Private Sub cmdGrabar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdGrabar.Click
        Grabar()
    End Sub

    Private Sub cmdCancelar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCancelar.Click
        Cancelar()
    End Sub

    Private Sub cmdEliminar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdEliminar.Click
        Eliminar()
    End Sub

    Private Sub cmdPrimero_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdPrimero.Click
        Primero()
    End Sub

    Private Sub cmdAnterior_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdAnterior.Click
        Anterior()
    End Sub

    Private Sub cmdSiguiente_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdSiguiente.Click
        Siguiente()
    End Sub

    Private Sub cmdUltimo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdUltimo.Click
        Ultimo()
    End Sub

    Private Sub cmdBuscar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdBuscar.Click
        Buscar()
    End Sub

    Private Sub Volcar2_Click1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Volcar2.Click

        ' Putting the marker text into txtFocus and focusing it is the same hand-off that Enter in
        ' TxtMoneda6 performs, so clicking this picture and pressing Enter there end in the same
        ' state.
        txtFocus.Text = "linea"
        txtFocus.Focus()

    End Sub

    Private Sub Borrar2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Borrar2.Click
        EliminarDetalle()
    End Sub

    ''' <summary>
    ''' Each button is a pair of stacked pictures with one visible at a time: moving over the plain
    ''' picture shows the second, and leaving the second restores the first. Only the second picture
    ''' handles Click, so the hover swap must happen before a click can act.
    ''' </summary>
    Private Sub b_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Borrar1.MouseMove

        Borrar1.Visible = False
        Borrar2.Visible = True
    End Sub

    Private Sub b_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles Borrar2.MouseLeave

        Borrar1.Visible = True
        Borrar2.Visible = False

    End Sub

    Private Sub v_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Volcar1.MouseMove

        Volcar1.Visible = False
        Volcar2.Visible = True
    End Sub

    Private Sub v_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles Volcar2.MouseLeave

        Volcar1.Visible = True
        Volcar2.Visible = False

    End Sub

    Private Sub TextBox7_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox7.KeyPress

        ' Enter moves to TextBox2, '*' opens the lookup list, and NUL is swallowed; the '*' is
        ' also swallowed so it never lands in the code field.
        Select Case Asc(e.KeyChar)
            Case Asc(vbCr)
                TextBox2.Focus()
            Case Asc("*")
                Buscar_Tabla("RUBRO", "DESRUBRO", "CODRUBRO", "NUMRUBRO", "", "", "", "", "", "", "", "", "", "", "", "", "")
                ' A returned key of "0" means nothing was picked, and the field keeps its previous
                ' key, number and label.
                If Campo_clave_tablas <> "0" Then
                    TextBox7.Tag = Campo_clave_tablas
                    TextBox7.Text = Campo_numero_tablas
                    Label29.Text = Campo_descripcion_tablas
                End If
                e.Handled = True
            Case Asc(vbNullChar)
                e.Handled = True
        End Select

    End Sub

    ''' <summary>
    ''' Enter moves on along a fixed chain: Fecha1 to TextBox1, TextBox9 and TextBox10 to
    ''' TxtMoneda3, TxtMoneda3 to TxtMoneda19, TxtMoneda19 to TextBox8, and TxtMoneda6 to the
    ''' txtFocus hand-off.
    ''' </summary>
    Private Sub fecha1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Fecha1.KeyPress

        Select Case Asc(e.KeyChar)
            Case Asc(vbCr)
                TextBox1.Focus()
            Case Asc(vbNullChar)
                e.Handled = True
        End Select
    End Sub

    Private Sub TextBox9_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox9.KeyPress

        Select Case Asc(e.KeyChar)
            Case Asc(vbCr)
                TxtMoneda3.Focus()
            Case Asc(vbNullChar)
                e.Handled = True
        End Select
    End Sub

    Private Sub TextBox10_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox10.KeyPress

        Select Case Asc(e.KeyChar)
            Case Asc(vbCr)
                TxtMoneda3.Focus()
            Case Asc(vbNullChar)
                e.Handled = True
        End Select
    End Sub

    Private Sub txtmoneda3_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda3.KeyPress
        Select Case Asc(e.KeyChar)
            Case Asc(vbCr)
                TxtMoneda19.Focus()
            Case Asc(vbNullChar)
                e.Handled = True
        End Select
    End Sub

    Private Sub txtmoneda19_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda19.KeyPress

        Select Case Asc(e.KeyChar)
            Case Asc(vbCr)
                TextBox8.Focus()
            Case Asc(vbNullChar)
                e.Handled = True
        End Select
    End Sub


    Private Sub txtmoneda6_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda6.KeyPress

        Select Case Asc(e.KeyChar)
            Case Asc(vbCr)
                txtFocus.Text = "linea"
                txtFocus.Focus()
            Case Asc(vbNullChar)
                e.Handled = True
        End Select
    End Sub

    ''' <summary>
    ''' Arrow navigation sets no Handled flag, so the key still reaches the control. Down runs
    ''' TextBox9 to TxtMoneda3 to TxtMoneda19 and wraps back to TextBox9, and Up walks the same loop
    ''' the other way.
    ''' </summary>
    Private Sub TextBox9_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox9.KeyDown
        Select Case (e.KeyCode)
            Case Keys.Up
                TextBox7.Focus()
            Case Keys.Down
                TxtMoneda3.Focus()

        End Select

    End Sub

    Private Sub TextBox10_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox10.KeyDown
        Select Case (e.KeyCode)
            Case Keys.Up
                TextBox9.Focus()
            Case Keys.Down
                TxtMoneda3.Focus()

        End Select
    End Sub

    Private Sub txtmoneda3_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtMoneda3.KeyDown

        Select Case (e.KeyCode)
            Case Keys.Up
                TextBox9.Focus()
            Case Keys.Down
                TxtMoneda19.Focus()
        End Select
    End Sub

    Private Sub txtmoneda19_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtMoneda19.KeyDown

        Select Case (e.KeyCode)
            Case Keys.Up
                TxtMoneda3.Focus()
            Case Keys.Down
                TextBox9.Focus()
        End Select
    End Sub

    Private Sub txtmoneda6_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtMoneda6.KeyDown

        Select Case (e.KeyCode)
            Case Keys.Up
                TxtMoneda19.Focus()
            Case Keys.Down
                TextBox9.Focus()
        End Select
    End Sub

    Private Sub Fecha1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Fecha1.KeyDown

        ' Both arrows lead to TextBox7 from the date field.
        Select Case (e.KeyCode)
            Case Keys.Up
                TextBox7.Focus()
            Case Keys.Down
                TextBox7.Focus()
        End Select
    End Sub

    Private Sub TextBox7_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox7.KeyDown

        Select Case (e.KeyCode)
            Case Keys.Up
                Fecha1.Focus()
            Case Keys.Down
                TextBox2.Focus()
        End Select

    End Sub


    Private Sub TextBox9_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox9.Validated

        Dim i As Integer
        ' This local hides the field of the same name: here it holds the row count for the loop,
        ' and Me.Linea below is the row under edit.
        Dim Linea As Integer

        ' Validar_Tabla stores the product key in TextBox9.Tag, limited to active products of the
        ' company, and a Val of 0 there means the barcode was not found.
        If TextBox9.Text <> "" Then
            'Validacion del codigo del Producto
            TextBox9.Tag = funcion.Validar_Tabla("CODPRODUCTO", "PRODUCTOS", "CODIGOBARRA", TextBox9.Text, EmpCodigo & "AND PRODUCTOACTIVO = 1")
            'Validacion Existencia de codigo del Producto
            If Val(TextBox9.Tag) <> 0 Then

                Dim texto As String

                ' The code is compared with the Descripcion column, which MakeDataSet fills from
                ' TextBox9.Text. While a row is being edited, that row is skipped: with Me.Linea =
                ' 3, i = 3 is not compared, so re-entering the row's own code is not flagged.
                Linea = detAjustes.Rows.Count
                For i = 1 To Linea
                    If EstadoDetalle = 2 And i <> Me.Linea Then
                        If detAjustes.Rows(i - 1)("Descripcion") = TextBox9.Text Then
                            texto = "Ya existe este codigo en el detalle...!"
                            Call Mensaje(texto, WinPopup1)
                            TextBox9.Focus()
                            Exit Sub
                        End If
                    ElseIf EstadoDetalle = 0 Then
                        If detAjustes.Rows(i - 1)("Descripcion") = TextBox9.Text Then
                            texto = "Ya existe este codigo en el detalle...!"
                            Call Mensaje(texto, WinPopup1)
                            TextBox9.Focus()
                            Exit Sub
                        End If
                    End If
                Next

                ' Only the first returned row is read, and its currency code goes into
                ' TextBox10.Tag for the decimal and exchange-rate steps that follow.
                dtDatos = sentOrdenFabricacion.ProductoDatos(TextBox9.Tag)
                TextBox10.Text = dtDatos.Rows(0).Item("DESPRODUCTO")
                TextBox10.Tag = dtDatos.Rows(0).Item("CODMONEDA")

                ' Both calls depend on TextBox10.Tag having just been set, and they run before the
                ' conversion below reads TxtMoneda15.
                DecimalCotizacionProducto()
                CotizacionMonedaProducto()

                TxtMoneda18.Text = CDec(dtDatos.Rows(0).Item("ULTIMOCOSTO"))
                TxtMoneda19.Text = CDec(dtDatos.Rows(0).Item("COSTOPP"))

                TxtMoneda18.TextoSQL(TxtMoneda18.Text)
                TxtMoneda19.TextoSQL(TxtMoneda19.Text)

                'Precio Unitario

                If TextBox10.Tag <> TextBox6.Tag Then
                    ' When the product's currency differs from TextBox6.Tag, each cost becomes
                    ' cost * TxtMoneda15 / TxtMoneda1. For example, a last cost of 10 with 5 and 2
                    ' in those fields gives 25; the average cost in TxtMoneda19 is converted the
                    ' same way.
                    costo = TxtMoneda18.Text
                    cotiproducto = TxtMoneda15.Text
                    cotizacion = TxtMoneda1.Text
                    TxtMoneda4.TextoSQL(costo * cotiproducto / cotizacion)
                    costo = TxtMoneda19.Text
                    TxtMoneda19.TextoSQL(costo * cotiproducto / cotizacion)
                    ' TxtMoneda18 takes the converted last cost, so it and TxtMoneda4 agree from
                    ' here on.
                    Me.TxtMoneda18.Text = CDec(TxtMoneda4.Text)
                    Me.TxtMoneda18.TextoSQL(TxtMoneda4.Text)
                Else
                    ' In the same currency, the last cost is copied to TxtMoneda4 unchanged.
                    TxtMoneda4.Text = CDec(TxtMoneda18.Text)
                    TxtMoneda4.TextoSQL(TxtMoneda4.Text)
                End If
            Else
                ' For an unknown code the entry fields are cleared and focus stays on the code
                ' field; an empty code only clears the fields.
                Call Mensaje("El codigo de producto no existe", WinPopup1)
                limpiarDetalle()
                TextBox9.Focus()


            End If
        Else
            limpiarDetalle()

        End If

    End Sub

    Private Sub fecha1_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Fecha1.Validated

        Call Mensaje(Fecha1.Mensaje, WinPopup1)

    End Sub

    Private Sub TextBox7_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox7.Validated
        Call Mensaje(funcion.validacion_codigo_tabla_dependiente(cmdGrabar, TextBox7, Label29, "CODRUBRO", "RUBRO", "DESRUBRO", "NUMRUBRO", EmpCodigo), WinPopup1)
        ' The Tag is checked after the call, and a zero there keeps focus on TextBox7 until a
        ' valid entry is given.
        If TextBox7.Tag = 0 Then
            Call Mensaje("Tipo de prenda no válido", WinPopup1)
            TextBox7.Focus()
        End If

    End Sub
    Public Sub CargarDetalle()
        Dim tabla As DataTable
        Dim i, cantidaddetalle As Integer

        ' The grid table is emptied before reloading, so each call replaces the rows rather than
        ' adding to them.
        detAjustes.Rows.Clear()

        limpiarDetalle()

        Try

            For i = 0 To (tabla.Rows.Count - 1)
                TextBox9.Tag = tabla.Rows(i).Item("CODPRODUCTO")
                TextBox9.Text = tabla.Rows(i).Item("CODIGOBARRA")
                TextBox10.Text = tabla.Rows(i).Item("DESPRODUCTO")
                TextBox10.Tag = tabla.Rows(i).Item("CODMONEDA")
                TextBox5.Text = tabla.Rows(i).Item("NUMCOLOR")
                TextBox9.Text = tabla.Rows(i).Item("DESCRIPCION")
                TxtMoneda3.Text = tabla.Rows(i).Item("ACTUAL")
                TxtMoneda19.Text = tabla.Rows(i).Item("UTILIZADOS")
                TxtMoneda3.Text = tabla.Rows(i).Item("ACTUALU")
                TextBox8.Text = tabla.Rows(i).Item("TALLE")
                TextBox11.Text = tabla.Rows(i).Item("DESCRIPCIONTALLE")

                ' The decimals and rate for the row's currency are set before the cost fields are
                ' written, so those fields take the matching precision.
                DecimalCotizacionProducto()
                CotizacionMonedaProducto()

                TxtMoneda3.Text = CDec(tabla.Rows(i).Item("CANTIDADAJUSTE"))
                TxtMoneda4.Text = CDec(tabla.Rows(i).Item("COSTOULTIMO"))
                TxtMoneda18.Text = CDec(tabla.Rows(i).Item("COSTOULTIMO"))
                TxtMoneda19.Text = CDec(tabla.Rows(i).Item("COSTOPROMEDIO"))
                ' The line value is quantity times average cost, rounded to Candecimales. For
                ' example, 3 * 12.345 with 2 decimals gives 37.035, which Math.Round's default
                ' to-even rule turns into 37.04.
                TxtMoneda6.Text = Math.Round(CDec(tabla.Rows(i).Item("CANTIDADAJUSTE")) * CDec(tabla.Rows(i).Item("COSTOPROMEDIO")), Candecimales)

                TxtMoneda3.TextoSQL(TxtMoneda3.Text)
                TxtMoneda4.TextoSQL(TxtMoneda4.Text)
                TxtMoneda18.TextoSQL(TxtMoneda18.Text)
                TxtMoneda19.TextoSQL(TxtMoneda19.Text)
                TxtMoneda6.TextoSQL(TxtMoneda6.Text)


                'agrego  los datos a la tabla temporal
                MakeDataSet()
                ' Each row is pushed through the same MakeDataSet path as manual entry, which
                ' appends only while EstadoDetalle is not 2, and the fields are then cleared for
                ' the next row.
                limpiarDetalle()
            Next

        Finally

            ' The Finally block runs even if a row fails to load, so the grid always ends up
            ' styled and bound to whatever was loaded.
            Call MakeDataStyle()
            dgDetalle.DataSource = detAjustes

            If detAjustes.Rows.Count <> 0 Then
                cantidaddetalle = detAjustes.Rows.Count - 1
                ' The cursor goes to column 0 of the last row: with 5 rows, the cell is (4, 0).
                Dim cel As New DataGridCell(cantidaddetalle, 0)
                dgDetalle.CurrentCell = cel
            Else
                ' With no rows, the style is removed and the grid is unbound, which leaves it
                ' blank.
                dgDetalle.TableStyles.Clear()
                dgDetalle.DataSource = Nothing
            End If

        End Try
        cmdNuevo.Focus()
    End Sub


    ''' <summary>
    ''' Must run before CargarDetalle, MakeDataSet or CargarLinea touch detAjustes. Every column
    ''' except Lin is a String, so quantities are kept as text. Code refers to the same columns in
    ''' other cases, such as DESCRIPCION and Descripcion, which DataTable resolves
    ''' case-insensitively while no two names differ only by case.
    ''' </summary>
    Private Sub MakeTable()
        detAjustes = New DataTable("detAjustes")

        Dim LinDataColumn As New DataColumn("Lin", GetType(Long))
        Dim DescripcionDataColumn As New DataColumn("Descripcion", GetType(String))
        Dim CodigoDataColumn As New DataColumn("Cantidad", GetType(String))
        Dim ActualDataColumn As New DataColumn("Actual", GetType(String))
        Dim ActualuDataColumn As New DataColumn("Actualu", GetType(String))
        Dim UtilizadosDataColumn As New DataColumn("Utilizados", GetType(String))
        Dim tallDataColumn As New DataColumn("Talle", GetType(String))
        Dim DestallDataColumn As New DataColumn("Descripciontalle", GetType(String))
        Dim colorDataColumn As New DataColumn("NUMCOLOR", GetType(String))

        detAjustes.Columns.Add(LinDataColumn)
        detAjustes.Columns.Add(DescripcionDataColumn)
        detAjustes.Columns.Add(CodigoDataColumn)
        detAjustes.Columns.Add(ActualDataColumn)
        detAjustes.Columns.Add(colorDataColumn)
        detAjustes.Columns.Add(ActualuDataColumn)
        detAjustes.Columns.Add(tallDataColumn)
        detAjustes.Columns.Add(UtilizadosDataColumn)
        detAjustes.Columns.Add(DestallDataColumn)

    End Sub

    ''' <summary>
    ''' With EstadoDetalle = 2, the fields overwrite row Linea - 1 and both markers return to 0;
    ''' otherwise a new row is appended. In both cases ACTUALU is Val(TxtMoneda3) -
    ''' Val(TxtMoneda19), so "10" and "4" store 6, and MakeTotales runs afterwards.
    ''' </summary>
    Private Sub MakeDataSet()
        Dim m As Integer
        Dim newRow As DataRow

        If EstadoDetalle = 2 Then
            detAjustes.Rows(Linea - 1).Item("NUMCOLOR") = TextBox5.Text
            detAjustes.Rows(Linea - 1).Item("DESCRIPCION") = TextBox9.Text
            detAjustes.Rows(Linea - 1).Item("ACTUAL") = TxtMoneda3.Text
            detAjustes.Rows(Linea - 1).Item("UTILIZADOS") = TxtMoneda19.Text
            detAjustes.Rows(Linea - 1).Item("ACTUALU") = Val(TxtMoneda3.Text) - Val(TxtMoneda19.Text)
            detAjustes.Rows(Linea - 1).Item("TALLE") = TextBox8.Text
            detAjustes.Rows(Linea - 1).Item("DESCRIPCIONTALLE") = TextBox11.Text
            detAjustes.Rows(Linea - 1).Item("CANTIDAD") = TxtMoneda5.Text
            Linea = 0
            EstadoDetalle = 0
        Else
            ' Lin is one past the current count, so with 4 rows the new row gets Lin 5 at index 4;
            ' rows are not renumbered here.
            m = detAjustes.Rows.Count + 1
            newRow = detAjustes.NewRow()
            newRow("Lin") = m
            detAjustes.Rows.Add(newRow)
            detAjustes.Rows(m - 1).Item("NUMCOLOR") = TextBox5.Text
            detAjustes.Rows(m - 1).Item("DESCRIPCION") = TextBox9.Text
            detAjustes.Rows(m - 1).Item("ACTUAL") = TxtMoneda3.Text
            detAjustes.Rows(m - 1).Item("UTILIZADOS") = TxtMoneda19.Text
            detAjustes.Rows(m - 1).Item("ACTUALU") = Val(TxtMoneda3.Text) - Val(TxtMoneda19.Text)
            detAjustes.Rows(m - 1).Item("TALLE") = TextBox8.Text
            detAjustes.Rows(m - 1).Item("DESCRIPCIONTALLE") = TextBox11.Text
            detAjustes.Rows(m - 1).Item("CANTIDAD") = TxtMoneda5.Text
        End If
        Call MakeTotales()
    End Sub
    ''' <summary>
    ''' The grid shows only the columns listed here, in the order they are added, regardless of
    ''' their order in detAjustes; MappingName must equal the table name, or the style is not
    ''' applied.
    ''' </summary>
    Public Sub MakeDataStyle()
        Dim ts1 As New DataGridTableStyle
        ts1.MappingName = "detAjustes"
        ts1.AlternatingBackColor = Color.LightGray
        ts1.AllowSorting = False

        Dim csLin As New DataGridTextBoxColumn

        'direccion del obeto  a la propiedad del datagrid
        csLin.MappingName = "Lin"
        'letrero de encabezado de la columna 
        csLin.HeaderText = "Nº"
        csLin.Width = 60
        'adicionamos este objeto al tablestyle 
        ts1.GridColumnStyles.Add(csLin)


        'repetimos el mismo proceso para la siguientes columnas 
        csLin = New DataGridTextBoxColumn
        csLin.MappingName = "NUMCOLOR"
        csLin.HeaderText = "Color"
        csLin.Width = 65
        ts1.GridColumnStyles.Add(csLin)

        csLin = New DataGridTextBoxColumn
        csLin.MappingName = "DESCRIPCION"
        csLin.HeaderText = "Descripción"
        ' This column's width follows the form's width at the time the style is built, so it does
        ' not change if the form is resized later.
        csLin.Width = Me.Width - 900
        ts1.GridColumnStyles.Add(csLin)

        csLin = New DataGridTextBoxColumn
        csLin.MappingName = "DESCRIPCIONTALLE"
        csLin.HeaderText = "Descripcióntalle"
        csLin.Width = 80
        ts1.GridColumnStyles.Add(csLin)

        csLin = New DataGridTextBoxColumn
        csLin.MappingName = "ACTUAL"
        csLin.HeaderText = "Actual"
        csLin.Width = 150
        csLin.Alignment = HorizontalAlignment.Right
        ts1.GridColumnStyles.Add(csLin)

        csLin = New DataGridTextBoxColumn
        csLin.MappingName = "UTILIZADOS"
        csLin.HeaderText = "Utilizados"
        csLin.Width = 150
        csLin.Alignment = HorizontalAlignment.Right
        ts1.GridColumnStyles.Add(csLin)

        csLin = New DataGridTextBoxColumn
        csLin.MappingName = "ACTUALU"
        csLin.HeaderText = "ActualU"
        csLin.Width = 80
        csLin.Alignment = HorizontalAlignment.Right
        ts1.GridColumnStyles.Add(csLin)

        csLin = New DataGridTextBoxColumn
        csLin.MappingName = "TALLE"
        csLin.HeaderText = "Talles"
        csLin.Width = 80
        ts1.GridColumnStyles.Add(csLin)

        csLin = New DataGridTextBoxColumn
        csLin.MappingName = "CANTIDAD"
        csLin.HeaderText = "Cantidad"
        csLin.Width = 150
        csLin.Alignment = HorizontalAlignment.Right
        ts1.GridColumnStyles.Add(csLin)

        ts1.SelectionBackColor = Color.PaleGreen

        ' The grid is read-only, so every change goes through the entry fields and MakeDataSet.
        ' Clearing the old styles first leaves exactly one style for "detAjustes", however often
        ' this runs.
        dgDetalle.ReadOnly = True
        dgDetalle.TableStyles.Clear()
        dgDetalle.TableStyles.Add(ts1)

    End Sub

    ''' <summary>
    ''' The fields are cleared without resetting EstadoDetalle, so a row loaded by CargarLinea is
    ''' still the one MakeDataSet would overwrite.
    ''' </summary>
    Public Sub agregarNuevoDetalle()
        limpiarDetalle()
        TextBox9.Focus()

    End Sub

    Private Sub CargarLinea()

        ' Linea must lie between 1 and the row count, because row Linea - 1 is read directly.
        TextBox5.Text = detAjustes.Rows(Linea - 1).Item("NUMCOLOR")
        TextBox9.Text = detAjustes.Rows(Linea - 1).Item("Descripcion")
        TxtMoneda3.Text = detAjustes.Rows(Linea - 1).Item("Actual")
        TxtMoneda19.Text = detAjustes.Rows(Linea - 1).Item("Utilizados")
        TextBox8.Text = detAjustes.Rows(Linea - 1).Item("Talle")
        TextBox11.Text = detAjustes.Rows(Linea - 1).Item("Descripciontalle")
        TxtMoneda5.Text = detAjustes.Rows(Linea - 1).Item("Cantidad")

        Call MakeTotales()
        TextBox9.Focus()
        ' EstadoDetalle is set last, after the fields are filled, so the next MakeDataSet writes
        ' back into this row instead of appending a new one.
        EstadoDetalle = 2
    End Sub

    Private Sub CargarDescripcionColor()

    End Sub
End Class
End Namespace

' Windows form that builds a list of cost-origin lines in the shared DataTable dtOrigenCosto,
' either by loading every detail line of a stock transfer or by typing single indirect-cost
' products. Two radio buttons pick the mode, and FlatRadioButton_CheckedChanged decides which
' entry fields can be edited. Picking a transfer calls CargarDetalleTransferencia, which appends
' its lines and then opens them one by one for weight entry through CargarLinea and
' agregarDetalle. agregarDetalle checks the fields, MakeDataSet writes them to a new or the edited
' row, and MakeTotales recomputes the footer totals. Linea, Linea2 and estadoDetalle carry the
' edit position between these calls, and each row's LIN must equal its position plus one because
' rows are found by it.
Imports System.Drawing.Drawing2D
Imports System.Data.SqlClient
Imports System.Math
Imports BD.BD

Namespace Stock
Partial Public Class OrigenCostoSubProducto
    ''' <summary>
    ''' Used only by CargarDetalleTransferencia, to fetch a transfer's detail lines and to check
    ''' each of its products before any line is appended.
    ''' </summary>
    Dim sentProduccionMataderoSUB As New SentProduccionMataderoSub.ProduccionMataderoSub
    ''' <summary>
    ''' 1-based position of the row being edited, read from the grid's LIN column; 0 means no row is
    ''' selected, and EliminarDetalle does nothing in that case.
    ''' </summary>
    Dim Linea As Integer
    ''' <summary>
    ''' Linea2 is the next line to load after saving one from a transfer, veces the number of
    ''' transfers loaded, and lineaUltima the row count before the latest transfer load.
    ''' </summary>
    Dim Linea2 As Integer = 0, veces As Integer = 0, lineaUltima As Integer
    ''' <summary>
    ''' 0 while the entry fields describe a new line and 2 while they hold a row loaded by
    ''' CargarLinea; MakeDataSet overwrites row Linea only in state 2 and appends otherwise.
    ''' </summary>
    Dim estadoDetalle As Integer
    ''' <summary>
    ''' Set by agregarDetalle after saving in transfer mode; True while transfer lines still wait
    ''' for their weight, so focus stays on the weight field instead of going back to the radio
    ''' buttons.
    ''' </summary>
    Dim HayLineasAun As Boolean = False

    ''' <summary>
    ''' Must be assigned by the caller before the form loads, since _Load reads its rows without
    ''' creating it; it needs the columns LIN, TIPO, CODTRANSFERENCIA, CODCOMPRA, COMPROBANTE,
    ''' NUMERO, CODPRODUCTO, CODIGOBARRA, DESCRIPCION, CANTIDAD, PESO, COSTO and TOTAL.
    ''' </summary>
    Public dtOrigenCosto As DataTable

    Sub New()
        InitializeComponent()
        ' Limpiar checks FlatRadioButton1, so the form starts in transfer mode.
        Limpiar()

        AsignarEventos(Me)
    End Sub

    Protected Overloads Overrides Sub OnPaintBackground(ByVal e As PaintEventArgs)
        Dim GradientBrush As Brush = Nothing
        Try
            ' Diagonal gradient from TopLeftColor to BottomRightColor over the whole client area.
            GradientBrush = New LinearGradientBrush(Me.ClientRectangle, TopLeftColor.Color, BottomRightColor.Color, LinearGradientMode.ForwardDiagonal)
            e.Graphics.FillRectangle(GradientBrush, Me.ClientRectangle)
        Catch
        Finally
            ' The empty Catch above ignores painting failures; the brush is still disposed here
            ' either way.
            If Not GradientBrush Is Nothing Then
                GradientBrush.Dispose()
            End If
        End Try
    End Sub

    Private Sub _Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Texto()
        ' With no rows the grid stays unbound; otherwise styles and totals are built and the last
        ' row becomes the current cell.
        If dtOrigenCosto.Rows.Count > 0 Then
            MakeDataStyle()
            MakeTotales()
            If dtOrigenCosto.Rows.Count <= 0 Then

                dgDetalle.TableStyles.Clear()
                dgDetalle.DataSource = Nothing
            Else
                dgDetalle.DataSource = dtOrigenCosto

                Dim dgActual As New DataGridCell(dtOrigenCosto.Rows.Count - 1, 0)
                dgDetalle.CurrentCell = dgActual
            End If
            FlatRadioButton1.Focus()
        End If
    End Sub

    Private Sub Salir(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)

        ' Wired to the form's KeyPress in Texto; the Escape character is code 27, the same value
        ' as Keys.Escape, so the comparison works on the character code.
        Dim key As Short = CShort(Asc(e.KeyChar))

        If key = Keys.Escape Then Me.Close()

    End Sub

    ''' <summary>
    ''' Full reset used at construction: unlike LimpiarDetalle it also clears the three totals and
    ''' puts the form back in transfer mode.
    ''' </summary>
    Sub Limpiar()

        TextBox1.Text = ""
        TextBox2.Text = ""
        TextBox3.Text = ""
        TxtMoneda1.Text = ""
        TxtMoneda2.Text = ""
        TxtMoneda3.Text = ""
        TxtMoneda4.Text = ""
        TxtMoneda5.Text = ""
        TxtMoneda6.Text = ""
        TxtMoneda7.Text = ""
        Label6.Text = ""
        Label4.Text = ""
        estadoDetalle = 0
        FlatRadioButton1.Checked = True

    End Sub

    ''' <summary>
    ''' Clears only the entry fields and leaves the totals; it also resets estadoDetalle to 0, so
    ''' any pending edit of a grid row is dropped.
    ''' </summary>
    Sub LimpiarDetalle()

        TextBox1.Text = ""
        TextBox2.Text = ""
        TextBox3.Text = ""
        TxtMoneda1.Text = ""
        TxtMoneda2.Text = ""
        TxtMoneda3.Text = ""
        TxtMoneda4.Text = ""
        Label6.Text = ""
        Label4.Text = ""
        estadoDetalle = 0
        TextBox1.Focus()

    End Sub

    Private Sub Texto()

        Label1.Text = "Comprobante*"
        Label2.Text = "Movimiento Nº"
        Label3.Text = "Producto*"
        Label5.Text = "Cantidad*"
        Label7.Text = "Peso*"
        Label8.Text = "Costo"
        Label9.Text = "Sub Total"
        Label10.Text = "Cantidad Total"
        Label11.Text = "Peso Total"
        Label12.Text = "Costo Total"
        Label13.Text = "Unidades"
        Label14.Text = "Kilogramos"

        ' Amounts use 5 decimals; only the quantity total TxtMoneda5 is shown as a whole number.
        TxtMoneda1.TxtMonedaDecimales = 5
        TxtMoneda2.TxtMonedaDecimales = 5
        TxtMoneda3.TxtMonedaDecimales = 5
        TxtMoneda4.TxtMonedaDecimales = 5
        TxtMoneda5.TxtMonedaDecimales = 0
        TxtMoneda6.TxtMonedaDecimales = 5
        TxtMoneda7.TxtMonedaDecimales = 5

        'Salir
        AddHandler Me.KeyPress, AddressOf Salir

    End Sub

    Private Sub Volcar2_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        agregarDetalle()
    End Sub

    Private Sub Borrar2_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        EliminarDetalle()
    End Sub

    ''' <summary>
    ''' Borrar1 and Borrar2 are swapped on hover so only one of them shows; Borrar2 is the one whose
    ''' click deletes.
    ''' </summary>
    Private Sub b_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs)
        Borrar1.Visible = False
        Borrar2.Visible = True
    End Sub

    Private Sub b_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs)
        Borrar1.Visible = True
        Borrar2.Visible = False
    End Sub

    ''' <summary>
    ''' Same hover swap for the pair of add buttons.
    ''' </summary>
    Private Sub v_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs)
        Volcar1.Visible = False
        Volcar2.Visible = True
    End Sub

    Private Sub v_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs)
        Volcar1.Visible = True
        Volcar2.Visible = False
    End Sub

    ''' <summary>
    ''' Any key on a radio button moves to the first editable field of its mode: the voucher type
    ''' for transfers, the product for indirect costs.
    ''' </summary>
    Private Sub FlatRadioButton_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles FlatRadioButton1.KeyPress, FlatRadioButton3.KeyPress
        If FlatRadioButton1.Checked = True Then TextBox1.Focus()
        If FlatRadioButton3.Checked = True Then TextBox3.Focus()
    End Sub

    Private Sub TextBox1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox1.KeyPress

        Dim key As Short = CShort(Asc(e.KeyChar))

        'Enter
        If key = 13 Then TextBox2.Focus()

        If key = 42 And TextBox1.ReadOnly = False Then

            ' Voucher type lookup; Campo_clave_tablas, Campo_numero_tablas and
            ' Campo_descripcion_tablas hold the picked row's key, number and description.
            Buscar_Tabla("TIPOCOMPROBANTE", "DESCOMPROBANTE", "CODCOMPROBANTE", "NUMTIPOCOMPRO", "Buscar Tipo Comprobante", "", "", "", "", "", "", "", "", "", "", "", "", "", 0, "100")
            ' Only a key other than "0" is copied into the fields, so a "0" key leaves them as
            ' they were.
            If Campo_clave_tablas <> "0" Then
                TextBox1.Tag = Campo_clave_tablas
                TextBox1.Text = Campo_numero_tablas
                Label6.Text = Campo_descripcion_tablas
            End If
            e.Handled = True

        End If

        'Anular Sonido al Enter
        If key = 0 Then e.Handled = True

    End Sub

    Private Sub TextBox2_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox2.KeyPress

        Dim key As Short = CShort(Asc(e.KeyChar))

        'Enter
        If key = 13 Then
            ' Enter goes to the next editable field: in transfer mode the product field is
            ' read-only and the weight field is editable, so focus lands on the weight.
            If TextBox3.ReadOnly = False Then
                TextBox3.Focus()
            Else
                If TxtMoneda2.ReadOnly = False Then
                    TxtMoneda2.Focus()
                Else
                    TxtMoneda1.Focus()
                End If
            End If
        End If

        If key = 42 And TextBox2.ReadOnly = False Then

            ' The lookup is built only in transfer mode; in indirect-cost mode the asterisk is
            ' swallowed and nothing opens.
            Dim Costoindirecto As Long = 0
            Dim consulta As String = ""

            If FlatRadioButton1.Checked = True Then

                If consulta = "" Then
                    ' Limits the listed transfers to those whose products appear in
                    ' PRODGRASERIACONFIG.
                    consulta = "CODPRODUCTO IN (SELECT CODSUBPRODUCTO FROM PRODGRASERIACONFIG) AND "
                End If

                ' Transfers are filtered to the voucher type held in TextBox1.Tag (Val makes an
                ' empty tag 0) and to those not yet referenced in PRODUCCIONMATADEROSUBINGRESO;
                ' the extra columns show the date, the origin and destination SUCURSAL, and
                ' whether PRODUCCIONPOLLODETALLE has rows for the transfer.
                Buscar_Tabla("TRANFERENCIA T INNER JOIN TIPOCOMPROBANTE TC ON T.CODCOMPROBANTE = TC.CODCOMPROBANTE INNER JOIN SUCURSAL SO ON T.CODSUCURSAL = SO.CODSUCURSAL INNER JOIN SUCURSAL SD ON T.SUCURSALDESTINO = SD.CODSUCURSAL INNER JOIN TRANSFERENCIASDETALLE TD ON TD.CODTRANSFERENCIA = T.CODTRANSFERENCIA", "RTRIM(TC.NUMTIPOCOMPRO) + ' - ' + RTRIM(NUMTRANSFERENCIA)", "T.CODTRANSFERENCIA", "RTRIM(NUMTRANSFERENCIA)", "Buscar Transferencia de Productos", consulta & "T.CODCOMPROBANTE = " & CLng(Val(TextBox1.Tag)) & "  AND " & "T.CODTRANSFERENCIA NOT IN (SELECT PRO.CODTRANSFERENCIA FROM PRODUCCIONMATADEROSUBINGRESO PRO WHERE PRO.CODTRANSFERENCIA = T.CODTRANSFERENCIA) " & "AND T.CODEMPRESA = ", "", "", "CONVERT(VARCHAR(10), T.FECHATRANSFERENCIA,103)", "Fecha", "RTRIM(SO.NUMSUCURSAL) + ' ' + RTRIM(SO.DESSUCURSAL)", "Origen", "RTRIM(SD.NUMSUCURSAL) + ' ' + RTRIM(SD.DESSUCURSAL)", "Destino", "(CASE (SELECT COUNT(*) FROM PRODUCCIONPOLLODETALLE PD WHERE PD.CODTRANSFERENCIA = T.CODTRANSFERENCIA) WHEN 0 THEN 'No' ELSE 'Si' END)", "Producción", "", "", 0, "100")
                If Campo_clave_tablas <> "0" Then
                    ' The transfer key is kept in Tag; TextBox2_Validated and MakeDataSet read it
                    ' from there.
                    TextBox2.Tag = Campo_clave_tablas
                    TextBox2.Text = Campo_numero_tablas
                End If

            End If
            e.Handled = True

        End If

        'Anular Sonido al Enter
        If key = 0 Then e.Handled = True

    End Sub

    Private Sub TextBox3_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox3.KeyPress

        Dim key As Short = CShort(Asc(e.KeyChar))

        'Enter
        If key = 13 Then
            If TxtMoneda1.ReadOnly = False Then
                TxtMoneda1.Focus()
            Else
                TxtMoneda2.Focus()
            End If
        End If

        ' Product lookup, only while the product field can be edited, which is indirect-cost mode.
        If key = 42 And TextBox3.ReadOnly = False Then

            Buscar_Tabla("PRODUCTOS", "DESPRODUCTO", "CODPRODUCTO", "CODIGOBARRA", "Buscar Productos", "", "", "", "CODIGOORIGINAL", "Código Original", "CONVERT(VARCHAR, FECHAINGRESO, 103)", "Ingreso", "", "", "", "", "", "", 0, "100")
            If Campo_clave_tablas <> "0" Then
                TextBox3.Tag = Campo_clave_tablas
                TextBox3.Text = Campo_numero_tablas
                Label4.Text = Campo_descripcion_tablas
            End If
            e.Handled = True

        End If

        'Anular Sonido al Enter
        If key = 0 Then e.Handled = True

    End Sub

    Private Sub TxtMoneda1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda1.KeyPress

        Dim key As Short = CShort(Asc(e.KeyChar))

        'Enter
        If key = 13 Then
            If TxtMoneda1.ReadOnly = False Then

                ' For indirect costs the subtotal is quantity times unit cost, for example 4 ×
                ' 12.5 = 50 into TxtMoneda4, worked out before the line is saved.
                If FlatRadioButton3.Checked = True Then
                    If TxtMoneda1.Text.Equals("") = False AndAlso IsNumeric(TxtMoneda3.Text) Then
                        TxtMoneda4.TextoSQL(CDec(TxtMoneda1.Text) * CDec(TxtMoneda3.Text))
                    End If
                End If
                ' In transfer mode TxtMoneda1 is read-only, so Enter here saves nothing.
                agregarDetalle()
            End If
        End If

        'Anular Sonido al Enter
        If key = 0 Then e.Handled = True

    End Sub

    Private Sub TxtMoneda2_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda2.KeyPress

        Dim key As Short = CShort(Asc(e.KeyChar))

        'Enter
        If key = 13 Then If TxtMoneda2.ReadOnly = False Then agregarDetalle()

        'Anular Sonido al Enter
        If key = 0 Then e.Handled = True

    End Sub

    Private Sub TextBox1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox1.KeyDown

        ' Up and Down walk the fields in the cycle TextBox1, TextBox2, TextBox3, TxtMoneda1,
        ' TxtMoneda2, wrapping at both ends.
        Select Case e.KeyCode
            Case Keys.Up
                TxtMoneda2.Focus()
            Case Keys.Down
                TextBox2.Focus()
        End Select

    End Sub

    Private Sub TextBox2_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox2.KeyDown

        Select Case e.KeyCode
            Case Keys.Up
                TextBox1.Focus()
            Case Keys.Down
                TextBox3.Focus()
        End Select

    End Sub
    Private Sub TextBox3_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox3.KeyDown

        Select Case e.KeyCode
            Case Keys.Up
                TextBox2.Focus()
            Case Keys.Down
                TxtMoneda1.Focus()
        End Select

    End Sub

    Private Sub TxtMoneda1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtMoneda1.KeyDown

        Select Case e.KeyCode
            Case Keys.Up
                TextBox3.Focus()
            Case Keys.Down
                TxtMoneda2.Focus()
        End Select

    End Sub

    Private Sub TxtMoneda2_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtMoneda2.KeyDown

        Select Case e.KeyCode
            Case Keys.Up
                TxtMoneda1.Focus()
            Case Keys.Down
                TextBox1.Focus()
        End Select

    End Sub

    Private Sub TextBox1_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox1.Validated

        Dim r1 As New Button
        ' Checks the typed voucher type against TIPOCOMPROBANTE for the company, fills Label6 and
        ' shows any message returned.
        Mensaje(funcion.validacion_codigo_tabla_dependiente(r1, TextBox1, Label6, "CODCOMPROBANTE", "TIPOCOMPROBANTE", "DESCOMPROBANTE", "NUMTIPOCOMPRO", EmpCodigo), WinPopup1)

    End Sub

    Private Sub TextBox2_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox2.Validated

        Dim r1 As New Button

        ' Runs only when both the voucher type and the number are filled in.
        If TextBox1.Text.Equals("") = False And TextBox2.Text.Equals("") = False Then

            Dim i As Integer
            Dim codigotabla As Long = 0
            Dim consulta As String = ""

            ' A Tag of 0 means no transfer key was set for the typed number, so the entry is
            ' rejected and cleared.
            If TextBox2.Tag = 0 Then
                Mensaje("El comprobante ingresado no existe", WinPopup1)
                TextBox2.Text = ""
                TextBox2.Focus()

            Else
                ' A transfer already in the detail is refused by comparing its key with each row's
                ' CODTRANSFERENCIA, so the same transfer is never loaded twice.
                If FlatRadioButton1.Checked = True Then       'VERIFICA si esta cargado en listado
                    If dtOrigenCosto.Rows.Count > 0 Then
                        For i = 0 To dtOrigenCosto.Rows.Count - 1
                            If TextBox2.Tag = dtOrigenCosto.Rows(i).Item("CODTRANSFERENCIA") Then
                                MsgBox("Este Comprobante ya esta en el detalle!!..")
                                Exit Sub
                            End If
                        Next
                    End If
                    CargarDetalleTransferencia()
                End If
            End If

        End If

    End Sub

    Private Sub TextBox3_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox3.Validated

        ' Product validation and cost lookup apply only to indirect-cost lines.
        If FlatRadioButton3.Checked = True Then

            Dim r1 As New Button
            Mensaje(funcion.validacion_codigo_tabla_dependiente(r1, TextBox3, Label4, "CODPRODUCTO", "PRODUCTOS", "DESPRODUCTO", "CODIGOBARRA", EmpCodigo), WinPopup1)

            If TextBox3.Text.Equals("") = False Then
                ' The looked-up value is converted with CDec and shown as the unit cost;
                ' agregarDetalle refuses to save in this mode when that cost is zero.
                TxtMoneda3.TextoSQL(CDec(funcion.Descripcion_Tabla("''), ISNULL(COSTOPP, 0", "PRODUCTOS", "CODPRODUCTO", TextBox3.Tag, EmpCodigo)))

            End If

        End If

    End Sub

    ''' <summary>
    ''' Both radios share this handler, so switching mode runs it twice, once for each radio; every
    ''' run clears the entry fields. Transfer mode unlocks voucher, number and weight; indirect-cost
    ''' mode unlocks product and quantity instead.
    ''' </summary>
    Private Sub FlatRadioButton_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles FlatRadioButton1.CheckedChanged, FlatRadioButton3.CheckedChanged

        If FlatRadioButton1.Checked = True Then
            LimpiarDetalle()
            TextBox1.ReadOnly = False
            TextBox2.ReadOnly = False
            TextBox3.ReadOnly = True
            TxtMoneda1.ReadOnly = True
            TxtMoneda2.ReadOnly = False
        End If

        If FlatRadioButton3.Checked = True Then
            LimpiarDetalle()
            TextBox1.ReadOnly = True
            TextBox2.ReadOnly = True
            TextBox3.ReadOnly = False
            TxtMoneda1.ReadOnly = False
            TxtMoneda2.ReadOnly = True
        End If

    End Sub

    Public Sub agregarNuevoDetalle()
        LimpiarDetalle()
    End Sub

    ''' <summary>
    ''' Checks the fields for the current mode, writes them to the table through MakeDataSet,
    ''' rebinds the grid and, in transfer mode, moves on to the next loaded transfer line.
    ''' </summary>
    Public Sub agregarDetalle()

        If FlatRadioButton1.Checked = True Then
            If TextBox1.Text.Equals("") = True Or TextBox2.Text.Equals("") = True Then
                Mensaje("Ingrese un Comprobante", WinPopup1)
                TextBox1.Focus()
                Exit Sub
            End If
            If IsNumeric(TxtMoneda2.Text) = False Then
                Mensaje("Ingrese el Peso", WinPopup1)
                TxtMoneda2.Focus()
                Exit Sub

            End If
            ' A weight of zero is refused as well as a non-numeric one.
            If CDec(TxtMoneda2.Text) = 0 Then
                Mensaje("Ingrese el Peso", WinPopup1)
                TxtMoneda2.Focus()
                Exit Sub
            End If

            ' Duplicate check: when editing (state 2) the row being edited is skipped, when adding
            ' (state 0) every row is compared. Example: editing row 2 of 3, rows 1 and 3 are
            ' compared and row 2 is not. A transfer line counts as a duplicate only if voucher,
            ' number and product all match.
            Dim i As Long
            For i = 1 To dtOrigenCosto.Rows.Count
                If estadoDetalle = 2 And i <> Linea Then
                    If (dtOrigenCosto.Rows(i - 1).Item("COMPROBANTE") = TextBox1.Text) And (dtOrigenCosto.Rows(i - 1).Item("NUMERO") = TextBox2.Text) And (dtOrigenCosto.Rows(i - 1).Item("CODIGOBARRA") = TextBox3.Text) Then
                        Mensaje("Ya existe este codigo en el detalle", WinPopup1)
                        TextBox2.Focus()
                        Exit Sub
                    End If
                Else
                    If estadoDetalle = 0 Then
                        If (dtOrigenCosto.Rows(i - 1).Item("COMPROBANTE") = TextBox1.Text) And (dtOrigenCosto.Rows(i - 1).Item("NUMERO") = TextBox2.Text) And (dtOrigenCosto.Rows(i - 1).Item("CODIGOBARRA") = TextBox3.Text) Then
                            Mensaje("Ya existe este codigo en el detalle", WinPopup1)
                            TextBox2.Focus()
                            Exit Sub
                        End If
                    End If
                End If
            Next
        Else
            If TextBox3.Text.Equals("") = True Then
                Mensaje("Ingrese un Producto", WinPopup1)
                TextBox3.Focus()
                Exit Sub
            End If
            If IsNumeric(TxtMoneda1.Text) = False Then
                Mensaje("Ingrese la Cantidad", WinPopup1)
                TxtMoneda1.Focus()
                Exit Sub

            End If
            ' Quantity and unit cost must both be numeric and nonzero, or the subtotal would be
            ' empty or zero.
            If CDec(TxtMoneda1.Text) = 0 Then
                Mensaje("Ingrese la Cantidad", WinPopup1)
                TxtMoneda1.Focus()
                Exit Sub
            End If
            If IsNumeric(TxtMoneda3.Text) = False Then
                Mensaje("Producto sin Costo", WinPopup1)
                TextBox3.Focus()
                Exit Sub

            End If
            If CDec(TxtMoneda3.Text) = 0 Then
                Mensaje("Producto sin Costo", WinPopup1)
                TextBox3.Focus()
                Exit Sub
            End If

            Dim i As Long
            For i = 1 To dtOrigenCosto.Rows.Count
                ' Indirect-cost duplicates match on product code alone, with the same skipping of
                ' the edited row.
                If estadoDetalle = 2 And i <> Linea Then
                    If dtOrigenCosto.Rows(i - 1).Item("CODIGOBARRA") = TextBox3.Text Then
                        Mensaje("Ya existe este codigo en el detalle", WinPopup1)
                        TextBox3.Focus()
                        Exit Sub
                    End If
                Else
                    If estadoDetalle = 0 Then
                        If dtOrigenCosto.Rows(i - 1).Item("CODIGOBARRA") = TextBox3.Text Then
                            Mensaje("Ya existe este codigo en el detalle", WinPopup1)
                            TextBox3.Focus()
                            Exit Sub
                        End If
                    End If
                End If
            Next

        End If

        ' Empty amounts become 0 so the CDec and Decimal sums in CargarLinea and MakeTotales never
        ' meet an empty string.
        If TxtMoneda1.Text.Equals("") = True Then TxtMoneda1.TextoSQL(0)
        If TxtMoneda2.Text.Equals("") = True Then TxtMoneda2.TextoSQL(0)
        If TxtMoneda3.Text.Equals("") = True Then TxtMoneda3.TextoSQL(0)
        If TxtMoneda4.Text.Equals("") = True Then TxtMoneda4.TextoSQL(0)

        ' MakeDataSet must run before LimpiarDetalle, because it reads the fields that
        ' LimpiarDetalle clears.
        MakeDataSet()
        MakeDataStyle()
        LimpiarDetalle()

        If dtOrigenCosto.Rows.Count <= 0 Then

            dgDetalle.TableStyles.Clear()
            dgDetalle.DataSource = Nothing
        Else
            dgDetalle.DataSource = dtOrigenCosto

            Dim dgActual As New DataGridCell(dtOrigenCosto.Rows.Count - 1, 0)
            dgDetalle.CurrentCell = dgActual
        End If

        ' Walks the loaded transfer lines in order. Example: a transfer of 3 lines leaves Linea 1
        ' and Linea2 2; saving row 1 opens row 2 and sets Linea2 to 3, saving row 2 opens row 3,
        ' and saving row 3 finds Linea2 4 above the 3 rows, so focus goes back to the radio.
        If FlatRadioButton1.Checked = True Then

            HayLineasAun = False
            If Linea2 > dtOrigenCosto.Rows.Count Then

            Else
                HayLineasAun = True
                Linea = Linea2
                If Linea <= dtOrigenCosto.Rows.Count Then

                    dgDetalle.Select(Linea - 1)
                    ' Any exception in the mouse handler is swallowed, so the selection and
                    ' CargarLinea below are what load the row.
                    dgDetalle_MouseUp(Nothing, Nothing)
                    CargarLinea()

                    TxtMoneda2.Focus()
                    Linea2 = Linea2 + 1

                End If

            End If

            If HayLineasAun = False Then
                FlatRadioButton1.Focus()
            End If
        End If

    End Sub

    ''' <summary>
    ''' In state 2 the row at Linea is overwritten and Linea and estadoDetalle are reset; otherwise
    ''' a row is appended with LIN equal to the new count, so LIN stays position plus one.
    ''' </summary>
    Private Sub MakeDataSet()

        If estadoDetalle = 2 Then

            If FlatRadioButton1.Checked = True Then
                dtOrigenCosto.Rows(Linea - 1).Item("TIPO") = "Transferencia"
                dtOrigenCosto.Rows(Linea - 1).Item("CODTRANSFERENCIA") = TextBox2.Tag
                ' Lines saved here always get CODCOMPRA "0"; indirect-cost lines also get
                ' CODTRANSFERENCIA "0", which MakeTotales uses to leave them out of the quantity
                ' total.
                dtOrigenCosto.Rows(Linea - 1).Item("CODCOMPRA") = "0"
            Else

                dtOrigenCosto.Rows(Linea - 1).Item("CODTRANSFERENCIA") = "0"
                dtOrigenCosto.Rows(Linea - 1).Item("CODCOMPRA") = "0"
                dtOrigenCosto.Rows(Linea - 1).Item("TIPO") = "Costo indirecto"
            End If

            dtOrigenCosto.Rows(Linea - 1).Item("COMPROBANTE") = TextBox1.Text
            dtOrigenCosto.Rows(Linea - 1).Item("NUMERO") = TextBox2.Text
            dtOrigenCosto.Rows(Linea - 1).Item("CODPRODUCTO") = TextBox3.Tag
            dtOrigenCosto.Rows(Linea - 1).Item("CODIGOBARRA") = TextBox3.Text
            dtOrigenCosto.Rows(Linea - 1).Item("DESCRIPCION") = Label4.Text
            dtOrigenCosto.Rows(Linea - 1).Item("CANTIDAD") = TxtMoneda1.Text
            dtOrigenCosto.Rows(Linea - 1).Item("PESO") = TxtMoneda2.Text
            dtOrigenCosto.Rows(Linea - 1).Item("COSTO") = TxtMoneda3.Text
            dtOrigenCosto.Rows(Linea - 1).Item("TOTAL") = TxtMoneda4.Text

            Linea = 0
            estadoDetalle = 0

        Else

            Dim LinConsig As Integer

            Dim newRow As DataRow
            LinConsig = dtOrigenCosto.Rows.Count + 1
            newRow = dtOrigenCosto.NewRow
            newRow.Item("LIN") = LinConsig
            dtOrigenCosto.Rows.Add(newRow)

            If FlatRadioButton1.Checked = True Then
                dtOrigenCosto.Rows(LinConsig - 1).Item("TIPO") = "Transferencia"
                dtOrigenCosto.Rows(LinConsig - 1).Item("CODTRANSFERENCIA") = TextBox2.Tag
                dtOrigenCosto.Rows(LinConsig - 1).Item("CODCOMPRA") = "0"
            Else

                dtOrigenCosto.Rows(LinConsig - 1).Item("CODTRANSFERENCIA") = "0"
                dtOrigenCosto.Rows(LinConsig - 1).Item("CODCOMPRA") = "0"
                dtOrigenCosto.Rows(LinConsig - 1).Item("TIPO") = "Costo indirecto"
            End If

            dtOrigenCosto.Rows(LinConsig - 1).Item("COMPROBANTE") = TextBox1.Text
            dtOrigenCosto.Rows(LinConsig - 1).Item("NUMERO") = TextBox2.Text
            dtOrigenCosto.Rows(LinConsig - 1).Item("CODPRODUCTO") = TextBox3.Tag
            dtOrigenCosto.Rows(LinConsig - 1).Item("CODIGOBARRA") = TextBox3.Text
            dtOrigenCosto.Rows(LinConsig - 1).Item("DESCRIPCION") = Label4.Text
            dtOrigenCosto.Rows(LinConsig - 1).Item("CANTIDAD") = TxtMoneda1.Text
            dtOrigenCosto.Rows(LinConsig - 1).Item("PESO") = TxtMoneda2.Text
            dtOrigenCosto.Rows(LinConsig - 1).Item("COSTO") = TxtMoneda3.Text
            dtOrigenCosto.Rows(LinConsig - 1).Item("TOTAL") = TxtMoneda4.Text

        End If

        MakeTotales()

    End Sub

    ''' <summary>
    ''' Rebuilds the single table style from scratch on each call; the grid shows only the columns
    ''' listed here, so keys and the description stay hidden.
    ''' </summary>
    Private Sub MakeDataStyle()

        Dim tsStyle As New DataGridTableStyle
        Dim tbCol As DataGridTextBoxColumn

        ' A DataGrid table style applies only when the bound table's TableName equals this mapping
        ' name.
        tsStyle.MappingName = "dtOrigenCosto"
        tsStyle.AlternatingBackColor = Color.LightGray
        tsStyle.AllowSorting = False

        tbCol = New DataGridTextBoxColumn
        tbCol.MappingName = "LIN"
        tbCol.HeaderText = "Nº"
        tbCol.Width = 30
        tsStyle.GridColumnStyles.Add(tbCol)

        tbCol = New DataGridTextBoxColumn
        tbCol.MappingName = "TIPO"
        tbCol.HeaderText = "Tipo"
        tbCol.Width = 100
        tsStyle.GridColumnStyles.Add(tbCol)

        tbCol = New DataGridTextBoxColumn
        tbCol.MappingName = "COMPROBANTE"
        tbCol.HeaderText = "Comprobante"
        tbCol.Width = 100
        tsStyle.GridColumnStyles.Add(tbCol)

        tbCol = New DataGridTextBoxColumn
        tbCol.MappingName = "NUMERO"
        tbCol.HeaderText = "Número"
        tbCol.Width = 75
        tsStyle.GridColumnStyles.Add(tbCol)

        tbCol = New DataGridTextBoxColumn
        tbCol.MappingName = "CODIGOBARRA"
        tbCol.HeaderText = "Producto"
        tbCol.Width = 80
        tsStyle.GridColumnStyles.Add(tbCol)

        tbCol = New DataGridTextBoxColumn
        tbCol.MappingName = "CANTIDAD"
        tbCol.HeaderText = "Cantidad"
        tbCol.Width = 80
        tbCol.Alignment = HorizontalAlignment.Right
        tsStyle.GridColumnStyles.Add(tbCol)

        tbCol = New DataGridTextBoxColumn
        tbCol.MappingName = "PESO"
        tbCol.HeaderText = "Peso"
        tbCol.Width = 100
        tbCol.Alignment = HorizontalAlignment.Right
        tsStyle.GridColumnStyles.Add(tbCol)

        tbCol = New DataGridTextBoxColumn
        tbCol.MappingName = "COSTO"
        tbCol.HeaderText = "Costo"
        tbCol.Width = 100
        tbCol.Alignment = HorizontalAlignment.Right
        tsStyle.GridColumnStyles.Add(tbCol)

        tbCol = New DataGridTextBoxColumn
        tbCol.MappingName = "TOTAL"
        tbCol.HeaderText = "Sub Total"
        tbCol.Width = 120
        tbCol.Alignment = HorizontalAlignment.Right
        tsStyle.GridColumnStyles.Add(tbCol)

        tsStyle.SelectionBackColor = System.Drawing.Color.PaleGreen

        ' The grid is read-only; rows change only through the entry fields and MakeDataSet.
        dgDetalle.ReadOnly = True
        dgDetalle.TableStyles.Clear()
        dgDetalle.TableStyles.Add(tsStyle)

    End Sub

    Private Sub EliminarDetalle()

        Dim indice As Integer
        Dim dtsElimina As DataSet

        ' Acts only when a row was picked (Linea not 0), after the user confirms.
        If Me.Linea <> 0 Then

            If MsgBox("¿Desea eliminar este detalle?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, "Origen de Costos") = MsgBoxResult.Yes Then

                dtsElimina = New DataSet

                indice = Me.Linea - 1
                ' Linea is reset before the delete so a failed delete still leaves no row
                ' selected.
                Me.Linea = 0
                Try
                    dtOrigenCosto.Rows(indice).Delete()
                Catch ex As Exception
                    Mensaje("Seleccione una linea!", WinPopup1)
                End Try

                ' Renumbers LIN so it matches positions again, since Linea is read from LIN and
                ' used as Linea - 1. Example: deleting row 2 of 4 turns the old rows 3 and 4 into
                ' 2 and 3.
                For indice = 0 To dtOrigenCosto.Rows.Count - 1
                    dtOrigenCosto.Rows(indice).Item("Lin") = indice + 1
                Next

                estadoDetalle = 0
                MakeTotales()

            Else

                ' On No the row is unselected and focus returns to the radio of the current mode.
                dgDetalle.UnSelect(dgDetalle.CurrentRowIndex)
                If FlatRadioButton1.Checked = True Then
                    FlatRadioButton1.Focus()
                Else
                    If FlatRadioButton3.Checked = True Then
                        FlatRadioButton3.Focus()
                    End If
                End If

            End If
            LimpiarDetalle()

        End If

        ' The grid is unbound when the table is empty and otherwise rebound with the last row as
        ' current.
        If dtOrigenCosto.Rows.Count = 0 Then

            dgDetalle.TableStyles.Clear()
            dgDetalle.DataSource = Nothing

        Else

            dgDetalle.DataSource = dtOrigenCosto

            Dim dgActual As New DataGridCell(dtOrigenCosto.Rows.Count - 1, 0)
            dgDetalle.CurrentCell = dgActual

        End If

        If FlatRadioButton1.Checked = True Then
            FlatRadioButton1.Focus()
        Else
            If FlatRadioButton3.Checked = True Then
                FlatRadioButton3.Focus()
            End If
        End If

    End Sub

    ''' <summary>
    ''' Loads row Linea into the entry fields and puts the form in edit state 2. The radio is
    ''' checked first because CheckedChanged clears the fields and sets read-only states; values set
    ''' before it would be wiped.
    ''' </summary>
    Private Sub CargarLinea()

        LimpiarDetalle()

        Select Case (dtOrigenCosto.Rows(Me.Linea - 1).Item("TIPO"))

            Case "Transferencia"
                FlatRadioButton1.Checked = True
                FlatRadioButton1.Focus()
                TextBox1.Text = dtOrigenCosto.Rows(Me.Linea - 1).Item("COMPROBANTE")
                ' Only the voucher number is stored in the row, so its key and description are
                ' looked up again from TIPOCOMPROBANTE.
                TextBox1.Tag = funcion.Validar_Tabla("CODCOMPROBANTE", "TIPOCOMPROBANTE", "NUMTIPOCOMPRO", TextBox1.Text, EmpCodigo)
                Label6.Text = funcion.Descripcion_Tabla("DESCOMPROBANTE", "TIPOCOMPROBANTE", "CODCOMPROBANTE", TextBox1.Tag, EmpCodigo)
                TextBox2.Text = dtOrigenCosto.Rows(Me.Linea - 1).Item("NUMERO")
                TextBox2.Tag = dtOrigenCosto.Rows(Me.Linea - 1).Item("CODTRANSFERENCIA")

            Case "Costo indirecto"
                FlatRadioButton3.Checked = True
                FlatRadioButton3.Focus()

                ' Indirect-cost lines have no voucher, so both keys go back to "0".
                TextBox1.Text = ""
                TextBox1.Tag = "0"
                Label6.Text = ""
                TextBox2.Text = ""
                TextBox2.Tag = "0"

        End Select

        TextBox3.Tag = dtOrigenCosto.Rows(Me.Linea - 1).Item("CODPRODUCTO")
        TextBox3.Text = dtOrigenCosto.Rows(Me.Linea - 1).Item("CODIGOBARRA")
        Label4.Text = dtOrigenCosto.Rows(Me.Linea - 1).Item("DESCRIPCION")
        TxtMoneda1.TextoSQL(CDec(dtOrigenCosto.Rows(Me.Linea - 1).Item("CANTIDAD")))
        TxtMoneda2.TextoSQL(CDec(dtOrigenCosto.Rows(Me.Linea - 1).Item("PESO")))
        TxtMoneda3.TextoSQL(CDec(dtOrigenCosto.Rows(Me.Linea - 1).Item("COSTO")))
        TxtMoneda4.TextoSQL(CDec(dtOrigenCosto.Rows(Me.Linea - 1).Item("TOTAL")))

        MakeTotales()

        ' Set last, because LimpiarDetalle at the start and the radio change both reset
        ' estadoDetalle to 0.
        estadoDetalle = 2

    End Sub

    Private Sub dgDetalle_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles dgDetalle.MouseUp

        Try

            Dim grid As DataGrid = CType(sender, DataGrid)
            Dim hti As DataGrid.HitTestInfo = grid.HitTest(e.X, e.Y)

            ' Linea comes from the clicked row's first column, LIN, which must equal its position
            ' plus one.
            Me.Linea = CInt(dgDetalle.Item(hti.Row, 0))
            dgDetalle.Select(hti.Row)

            Call CargarLinea()

        Catch
        Finally

        End Try

    End Sub

    Private Sub dgDetalle_Scroll(ByVal sender As Object, ByVal e As System.EventArgs) Handles dgDetalle.Scroll

        ' Scrolling sends focus back to the radio of the current mode.
        If FlatRadioButton1.Checked = True Then
            FlatRadioButton1.Focus()
        Else
            If FlatRadioButton3.Checked = True Then
                FlatRadioButton3.Focus()
            End If
        End If

    End Sub

    ''' <summary>
    ''' Sums weight and subtotal over every row, but quantity only over rows with a nonzero-string
    ''' CODCOMPRA or CODTRANSFERENCIA. Example: a transfer row with quantity 10, weight 50 and total
    ''' 500 plus an indirect row with quantity 2, weight 0 and total 30 gives 10, 50 and 530.
    ''' </summary>
    Private Sub MakeTotales()

        Dim i As Integer

        Dim CantidadTotal As Decimal
        Dim PesoTotal As Decimal
        Dim TotalTotal As Decimal

        For i = 0 To dtOrigenCosto.Rows.Count - 1
            If dtOrigenCosto.Rows(i).Item("CODCOMPRA") <> "0" Or dtOrigenCosto.Rows(i).Item("CODTRANSFERENCIA") <> "0" Then
                CantidadTotal = CantidadTotal + dtOrigenCosto.Rows(i).Item("CANTIDAD")

            End If
            PesoTotal = PesoTotal + dtOrigenCosto.Rows(i).Item("PESO")
            TotalTotal = TotalTotal + dtOrigenCosto.Rows(i).Item("TOTAL")
        Next
        TxtMoneda5.TextoSQL(CantidadTotal)
        TxtMoneda6.TextoSQL(PesoTotal)
        TxtMoneda7.TextoSQL(TotalTotal)

    End Sub

    Private Sub CargarDetalleTransferencia()
        Dim tablaTemporal As DataTable
        Dim r As Integer
        Dim LinConsig As Integer
        ' veces counts transfers loaded so far and lineaUltima keeps the row count before this
        ' load; the Finally block uses both to pick the first appended row.
        veces = veces + 1
        lineaUltima = dtOrigenCosto.Rows.Count
        If FlatRadioButton1.Checked = True Then
            'hay que recorrer los productos y verificar si existen en graseria sino no seguimos!!
            Try
                tablaTemporal = New DataTable
                tablaTemporal = sentProduccionMataderoSUB.DsRecorrerDetallesTransferencia(TextBox2.Tag, EmpCodigo)
                For r = 1 To tablaTemporal.Rows.Count
                    ' A True result for any product rejects the whole transfer.
                    If sentProduccionMataderoSUB.VerificarProductosDetalle(TextBox2.Tag, tablaTemporal.Rows(r - 1).Item("CODPRODUCTO")) = True Then
                        MsgBox("La transferencia tiene productos que no estan en la Configuracion de Graseria..")
                        ' Rejection clears the whole detail, including rows from earlier
                        ' transfers, and resets veces so the next load counts as the first. Exit
                        ' Sub still runs the Finally block, which unbinds the empty grid, but it
                        ' skips MakeTotales and the focus below.
                        veces = 0
                        TxtMoneda5.Text = ""
                        TxtMoneda6.Text = ""
                        TxtMoneda7.Text = ""
                        dgDetalle.TableStyles.Clear()
                        dgDetalle.DataSource = Nothing
                        dtOrigenCosto.Clear()
                        Exit Sub
                    End If
                Next

                ' Appends every transfer line after the existing rows, with LIN equal to the new
                ' count so it stays position plus one.
                For LinConsig = 1 To tablaTemporal.Rows.Count
                    Dim newRow As DataRow
                    Dim LinProg As Integer
                    LinProg = dtOrigenCosto.Rows.Count + 1
                    newRow = dtOrigenCosto.NewRow
                    newRow.Item("LIN") = LinProg
                    dtOrigenCosto.Rows.Add(newRow)

                    dtOrigenCosto.Rows(LinProg - 1).Item("TIPO") = tablaTemporal.Rows(LinConsig - 1).Item("TIPO")
                    dtOrigenCosto.Rows(LinProg - 1).Item("CODTRANSFERENCIA") = tablaTemporal.Rows(LinConsig - 1).Item("CODTRANSFERENCIA")
                    dtOrigenCosto.Rows(LinProg - 1).Item("CODCOMPRA") = tablaTemporal.Rows(LinConsig - 1).Item("CODCOMPRA")
                    dtOrigenCosto.Rows(LinProg - 1).Item("COMPROBANTE") = tablaTemporal.Rows(LinConsig - 1).Item("COMPROBANTE")
                    dtOrigenCosto.Rows(LinProg - 1).Item("NUMERO") = tablaTemporal.Rows(LinConsig - 1).Item("NUMERO")
                    dtOrigenCosto.Rows(LinProg - 1).Item("CODPRODUCTO") = tablaTemporal.Rows(LinConsig - 1).Item("CODPRODUCTO")
                    dtOrigenCosto.Rows(LinProg - 1).Item("CODIGOBARRA") = tablaTemporal.Rows(LinConsig - 1).Item("CODIGOBARRA")
                    dtOrigenCosto.Rows(LinProg - 1).Item("DESCRIPCION") = tablaTemporal.Rows(LinConsig - 1).Item("DESCRIPCION")
                    dtOrigenCosto.Rows(LinProg - 1).Item("CANTIDAD") = tablaTemporal.Rows(LinConsig - 1).Item("CANTIDAD")
                    ' The weight goes through TxtMoneda2 so the stored PESO is the control's text
                    ' after TextoSQL, not the raw value.
                    TxtMoneda2.Text = tablaTemporal.Rows(LinConsig - 1).Item("PESO")
                    TxtMoneda2.TextoSQL(TxtMoneda2.Text)
                    dtOrigenCosto.Rows(LinProg - 1).Item("PESO") = TxtMoneda2.Text
                    dtOrigenCosto.Rows(LinProg - 1).Item("COSTO") = tablaTemporal.Rows(LinConsig - 1).Item("COSTO")
                    dtOrigenCosto.Rows(LinProg - 1).Item("TOTAL") = tablaTemporal.Rows(LinConsig - 1).Item("TOTAL")

                Next
            Catch ex As Exception
                ' An error still reaches the Finally block, so the grid is rebound with whatever
                ' rows were appended before it.
                Mensaje("Ha ocurrido un error..", Nothing)
            Finally
                MakeDataStyle()
                dgDetalle.DataSource = dtOrigenCosto

                ' Nothing for an Integer is 0, so this tests for an empty table.
                If dtOrigenCosto.Rows.Count = Nothing Then
                    dgDetalle.TableStyles.Clear()
                    dgDetalle.DataSource = Nothing
                Else
                    ' The first transfer starts editing at row 1, and later ones start at the
                    ' first row they appended. Example: after a first transfer of 3 lines,
                    ' lineaUltima is 3 when a second transfer of 2 lines loads, so it starts at
                    ' Linea 4, Linea2 5 and grid index 3.
                    If veces = 1 Then
                        Linea = 1
                        Linea2 = Linea + 1
                        dgDetalle.Select(0)
                        CargarLinea()
                    Else
                        Linea = lineaUltima + 1
                        Linea2 = Linea + 1
                        Dim dgActual As New DataGridCell(lineaUltima, 0)
                        dgDetalle.CurrentCell = dgActual
                        dgDetalle.Select(lineaUltima)
                        CargarLinea()
                    End If
                End If

            End Try
        End If
        ' Runs only when the transfer was not rejected, since the rejection path leaves through
        ' Exit Sub.
        MakeTotales()

        TxtMoneda2.Focus()

    End Sub

    Private Sub Borrar1_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Borrar1.MouseMove
        Borrar1.Visible = False
        Borrar2.Visible = True
    End Sub

    ''' <summary>
    ''' Same deletion path as Borrar2_Click.
    ''' </summary>
    Private Sub Borrar2_Click1(ByVal sender As Object, ByVal e As System.EventArgs) Handles Borrar2.Click
        EliminarDetalle()
    End Sub

    Private Sub TextBox3_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox3.TextChanged

    End Sub
End Class
End Namespace

' Windows Forms screen that builds a list of cost origins for egg products, kept in the
' caller-supplied DataTable dtOrigenCostoHuevos and shown in the dgDetalle grid. Five radio
' buttons choose the origin kind (transfer, purchase, indirect cost, direct cost, adjustment) and
' decide which input boxes are editable. For document-based kinds, the document is picked with '*'
' or validated on leaving the box, and that fills product, quantity and cost from the document's
' detail. Enter on the quantity box, or the add button, runs agregarDetalle, which validates;
' MakeDataSet then appends or overwrites a row, MakeDataStyle rebinds the grid and MakeTotales
' refreshes the totals. Clicking a grid row loads it through CargarLinea and switches to edit
' mode, tracked by the shared Linea and estadoDetalle fields.
Imports System.Data.SqlClient
Imports JalreNix
Imports System.drawing.color
Namespace Stock
Partial Public Class OrigenCostoHuevos
    ''' <summary>
    ''' Rows of the detail being built. It must be assigned with columns LIN, TIPO,
    ''' CODTRANSFERENCIA, CODCOMPRA, CODAJUSTE, COMPROBANTE, NUMERO, CODPRODUCTO, CODIGOBARRA,
    ''' DESCRIPCION, CANTIDAD, COSTO and TOTAL before the form loads, because _Load reads
    ''' Rows.Count. In every row the two source codes that do not apply hold "0"; the code tests
    ''' against "0" to tell transfers and adjustments apart.
    ''' </summary>
    Public dtOrigenCostoHuevos As DataTable
    ''' <summary>
    ''' 1-based number of the grid row picked with the mouse, read from its LIN value and used as
    ''' Rows(Linea - 1). Zero means no row is selected, which EliminarDetalle checks before
    ''' deleting.
    ''' </summary>
    Private Linea As Integer

    ''' <summary>
    ''' Entry mode: 0 means the next add appends a new row, and 2 means it overwrites row Linea.
    ''' CargarLinea sets it to 2; MakeDataSet, EliminarDetalle and both clear routines reset it to
    ''' 0.
    ''' </summary>
    Private estadoDetalle As Integer
    ''' <summary>
    ''' The clear runs after InitializeComponent because it touches designer controls. Checking
    ''' FlatRadioButton1 inside Limpiar fires the CheckedChanged handler if the state changes, which
    ''' sets up transfer mode.
    ''' </summary>
    Public Sub New()

        ' Llamada necesaria para el Diseñador de Windows Forms.
        InitializeComponent()

        ' Agregue cualquier inicialización después de la llamada a InitializeComponent().
        Limpiar()
        AsignarEventos(Me)

    End Sub

    ''' <summary>
    ''' Paints the form background as a diagonal gradient between the TopLeftColor and
    ''' BottomRightColor colours, covering ClientRectangle.
    ''' </summary>
    Protected Overrides Sub OnPaintBackground(ByVal e As PaintEventArgs)

        Dim brush As Brush
        ' The empty Catch drops any painting error so the form still shows. The Finally block
        ' disposes the brush only if it was created before the failure.
        Try
            ' aqui pones el primer color y el segundo color
            brush = New Drawing2D.LinearGradientBrush(ClientRectangle, TopLeftColor.Color, BottomRightColor.Color, Drawing2D.LinearGradientMode.ForwardDiagonal)
            e.Graphics.FillRectangle(brush, ClientRectangle)
        Catch
        Finally
            If (Not (brush Is Nothing)) Then
                brush.Dispose()
            End If
        End Try

    End Sub
    ''' <summary>
    ''' Labels and decimal places are set first. Grid styling, totals and binding only happen when
    ''' the caller passed rows in. With an empty table the grid stays unbound and the total boxes
    ''' keep the blanks set by Limpiar.
    ''' </summary>
    Private Sub _Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Texto()
        If dtOrigenCostoHuevos.Rows.Count > 0 Then
            MakeDataStyle()
            MakeTotales()
            If dtOrigenCostoHuevos.Rows.Count <= 0 Then
                dgDetalle.TableStyles.Clear()
                dgDetalle.DataSource = Nothing
            Else
                ' Binding and then setting CurrentCell to the last row leaves the grid positioned
                ' on the most recently added entry. The same three steps are repeated after every
                ' add and delete.
                dgDetalle.DataSource = dtOrigenCostoHuevos
                Dim p As New DataGridCell(dtOrigenCostoHuevos.Rows.Count - 1, 0)
                dgDetalle.CurrentCell = p
            End If
            FlatRadioButton1.focus()
        End If

    End Sub

    ''' <summary>
    ''' Attached to the form's KeyPress in Texto. ASCII 27 (Escape) closes the form without saving
    ''' anything.
    ''' </summary>
    Private Sub Salir(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        Dim KeyAscii As Short = Asc(e.KeyChar)
        If KeyAscii = 27 Then
            Me.Close()
        End If
    End Sub

    ''' <summary>
    ''' Full reset used once at construction. Unlike LimpiarDetalle, it also blanks the three total
    ''' boxes (TxtMoneda5 to 7) and returns to transfer mode. Only the Text of TextBox1 to 3 is
    ''' cleared; their Tag keys keep their last values until overwritten.
    ''' </summary>
    Sub Limpiar()
        TextBox1.Text = ""
        TextBox2.Text = ""
        TextBox3.Text = ""
        TxtMoneda1.Text = ""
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
    ''' Clears only the entry area for one detail line and returns to append mode. It leaves the
    ''' totals and the chosen radio button alone, so it can be called from the radio handler without
    ''' looping.
    ''' </summary>
    Sub LimpiarDetalle()

        TextBox1.Text = ""
        TextBox2.Text = ""
        TextBox3.Text = ""
        TxtMoneda1.Text = ""
        TxtMoneda3.Text = ""
        TxtMoneda4.Text = ""

        Label6.Text = ""
        Label4.Text = ""

        estadoDetalle = 0

    End Sub

    ''' <summary>
    ''' TxtMoneda5 shows the transfer quantity total with 0 decimals; every other money box uses 5.
    ''' For example, a quantity of 12.5 and a cost of 3.20001 keep all their digits.
    ''' </summary>
    Private Sub Texto()
        Label1.Text = "Comprobante*"
        Label2.Text = "Movimiento Nº"
        Label3.Text = "Producto*"
        Label5.Text = "Cantidad*"
        Label8.Text = "Costo"
        Label9.Text = "Sub Total"

        Label10.Text = "Cantidad Total"
        Label11.Text = "Cantidad(Descarte) Total"
        Label12.Text = "Costo Total"
        Label13.Text = "Unidades"
        TxtMoneda1.TxtMonedaDecimales = 5
        TxtMoneda3.TxtMonedaDecimales = 5
        TxtMoneda4.TxtMonedaDecimales = 5
        TxtMoneda5.TxtMonedaDecimales = 0
        TxtMoneda6.TxtMonedaDecimales = 5
        TxtMoneda7.TxtMonedaDecimales = 5
        ' Hooked here rather than with Handles, so Escape-to-close only exists after Texto has
        ' run, which _Load guarantees.
        AddHandler Me.KeyPress, AddressOf Salir

    End Sub
    ''' <summary>
    ''' Only the hover image Volcar2 carries the add action. The mouse-move handlers below swap it
    ''' in for Volcar1 while the pointer is over it.
    ''' </summary>
    Private Sub Volcar2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Volcar2.Click
        agregarDetalle()
    End Sub
    Private Sub Borrar2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Borrar2.Click
        EliminarDetalle()
    End Sub


    ''' <summary>
    ''' The Borrar and Volcar pairs act as hover images. Moving over the idle image hides it and
    ''' shows the active one, and leaving the active one swaps them back.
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


    ''' <summary>
    ''' Despite its name, this runs on a key press in any radio button. It sends focus to the first
    ''' editable box of the checked mode: TextBox1 for the document-based modes 1, 2 and 5, and
    ''' TextBox3 for the product-based modes 3 and 4.
    ''' </summary>
    Private Sub FlatRadioButton_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles FlatRadioButton1.KeyPress, FlatRadioButton2.KeyPress, FlatRadioButton3.KeyPress, FlatRadioButton4.KeyPress, FlatRadioButton5.KeyPress 'evento que se procesa al presiona una tecla en el control FlatRadioButton

        If FlatRadioButton1.Checked = True Then
            TextBox1.Focus()
        End If

        If FlatRadioButton2.Checked = True Then
            TextBox1.Focus()
        End If

        If FlatRadioButton3.Checked = True Then
            TextBox3.Focus()
        End If
        If FlatRadioButton4.Checked = True Then
            TextBox3.Focus()
        End If
        If FlatRadioButton5.Checked = True Then
            TextBox1.Focus()
        End If

    End Sub

    ''' <summary>
    ''' Enter moves on to the number box. The '*' key (ASCII 42) opens the receipt-type lookup, but
    ''' only while the box is editable, which is true in modes 1, 2 and 5.
    ''' </summary>
    Private Sub TextBox1_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox1.KeyPress 'evento que se procesa al presiona una tecla en el control textBox1
        Dim KeyAscii As Short = Asc(e.KeyChar)
        If KeyAscii = 13 Then
            TextBox2.Focus()
        End If
        If KeyAscii = 42 And TextBox1.ReadOnly = False Then
            Buscar_Tabla("TIPOCOMPROBANTE", "DESCOMPROBANTE", "CODCOMPROBANTE", "NUMTIPOCOMPRO", _
            "Buscar Tipo Comprobante", "", "", "", "", "", "", "", "", "", "", "", "", "", 0, "100")

            ' "0" from the lookup means nothing was chosen, so the previous values stay. Otherwise
            ' Tag holds the receipt key used later in SQL filters, Text holds the visible number
            ' and Label6 the description.
            If Campo_clave_tablas <> "0" Then
                TextBox1.Tag = Campo_clave_tablas
                TextBox1.Text = Campo_numero_tablas
                Label6.Text = Campo_descripcion_tablas
            End If
            ' Marking the key handled keeps the '*' itself out of the text box.
            e.Handled = True

        End If
        ' A NUL character is swallowed so it never reaches the box.
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Enter goes to the product box only when it is editable. In modes 1, 2 and 5 it is read-only,
    ''' so focus jumps straight to the quantity.
    ''' </summary>
    Private Sub TextBox2_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox2.KeyPress 'evento que se procesa al presiona una tecla en el control textBox2

        Dim KeyAscii As Short = Asc(e.KeyChar)
        If KeyAscii = 13 Then
            If TextBox3.ReadOnly = False Then
                TextBox3.focus()
            Else
                TxtMoneda1.focus()
            End If
        End If

        ' '*' opens a document lookup for the checked mode. Var is an optional leading product
        ' condition that ties the new line to products already in the detail.
        If KeyAscii = 42 And TextBox2.ReadOnly = False Then
            Dim Cab As Long = Nothing
            Dim Prod As Long = Nothing
            Dim Var As String
            Var = ""
            Dim i As Integer
            ' Transfer mode: the first existing transfer row fixes the product, so every transfer
            ' in the list is for the same egg product. For example, with rows [Compra,
            ' Transferencia product 15], Var becomes "CODPRODUCTO = 15 AND ". Only an empty table
            ' falls back to any product listed as CODHUEVO in PRODUCCIONCONFIGHUEVOS. A non-empty
            ' table with no transfer row gets no product condition.
            If FlatRadioButton1.Checked = True Then
                If dtOrigenCostoHuevos.Rows.Count > 0 Then
                    For i = 0 To dtOrigenCostoHuevos.Rows.Count - 1
                        If dtOrigenCostoHuevos.Rows(i)("CODTRANSFERENCIA") <> "0" Then
                            Var = ("CODPRODUCTO = " & dtOrigenCostoHuevos.Rows(i)("CODPRODUCTO") & " AND ")
                            Exit For
                        End If
                    Next
                    ' A For loop that ends without Exit For leaves i equal to Rows.Count, so this
                    ' test separates "found" from "not found".
                    If i < dtOrigenCostoHuevos.Rows.Count Then
                        Prod = dtOrigenCostoHuevos.Rows(i)("CODPRODUCTO")
                    End If
                Else
                    If Var = "" Then
                        Var = "CODPRODUCTO IN (SELECT CODHUEVO FROM PRODUCCIONCONFIGHUEVOS) AND "
                    End If
                End If
                ' Besides Var, the filter keeps transfers of the branch lot in TextBox4 (Val turns
                ' an empty or non-numeric entry into 0) and of the receipt type in TextBox1.Tag.
                ' It also leaves out transfers already recorded in PRODUCCIONHUEVOINGRESO.
                Buscar_Tabla("TRANFERENCIA T INNER JOIN TIPOCOMPROBANTE TC ON T.CODCOMPROBANTE = TC.CODCOMPROBANTE INNER JOIN SUCURSAL SO ON T.CODSUCURSAL = SO.CODSUCURSAL INNER JOIN SUCURSAL SD ON T.SUCURSALDESTINO = SD.CODSUCURSAL INNER JOIN TRANSFERENCIASDETALLE TD ON TD.CODTRANSFERENCIA = T.CODTRANSFERENCIA", _
                "RTRIM(TC.NUMTIPOCOMPRO) + ' - ' + RTRIM(NUMTRANSFERENCIA)", "T.CODTRANSFERENCIA", "RTRIM(NUMTRANSFERENCIA)", "Buscar Transferencia de Productos", Var & " T.CODSUCLOTE = " & Val(TextBox4.Text) & " AND T.CODCOMPROBANTE = " & TextBox1.Tag & " AND " & "T.CODTRANSFERENCIA NOT IN (SELECT PRO.CODTRANSFERENCIA FROM PRODUCCIONHUEVOINGRESO PRO WHERE PRO.CODTRANSFERENCIA = T.CODTRANSFERENCIA) " & "AND T.CODEMPRESA = ", "", "", _
                "CONVERT(VARCHAR(10), T.FECHATRANSFERENCIA,103)", "Fecha", "RTRIM(SO.NUMSUCURSAL) + ' ' + RTRIM(SO.DESSUCURSAL)", "Origen", "RTRIM(SD.NUMSUCURSAL) + ' ' + RTRIM(SD.DESSUCURSAL)", "Destino", "", "", "", "", 0, "100")
                If Campo_clave_tablas <> "0" Then
                    TextBox2.Tag = Campo_clave_tablas
                    TextBox2.Text = Campo_numero_tablas
                End If
            ElseIf FlatRadioButton2.Checked = True Then
                ' Purchase mode never sets Var, so purchases are not limited by product. The
                ' filter keeps only purchases with a null ESTADO and IMPORTACION = 0 that are not
                ' yet in PRODUCCIONHUEVOINGRESO.
                Buscar_Tabla("COMPRAS C INNER JOIN TIPOCOMPROBANTE T ON C.CODCOMPROBANTE = T.CODCOMPROBANTE INNER JOIN PROVEEDOR P ON C.CODPROVEEDOR = P.CODPROVEEDOR INNER JOIN SUCURSAL S ON S.CODSUCURSAL = C.CODSUCURSAL INNER JOIN COMPRASDETALLE CD ON CD.CODCOMPRA = C.CODCOMPRA", "LTRIM(RTRIM(T.NUMTIPOCOMPRO) + ' ' + RTRIM(C.NUMCOMPRA))", "C.CODCOMPRA", "RTRIM(C.NUMCOMPRA)", _
                "Buscar Compras", Var & " CD.CODSUCLOTE = " & Val(TextBox4.Text) & " AND C.CODCOMPROBANTE = " & TextBox1.Tag & " AND C.ESTADO IS NULL AND C.IMPORTACION = 0 AND " & "C.CODCOMPRA NOT IN (SELECT PRO.CODCOMPRA FROM PRODUCCIONHUEVOINGRESO PRO WHERE PRO.CODCOMPRA = C.CODCOMPRA) " & "AND C.CODEMPRESA =", "", "", "LTRIM(RTRIM(P.APELLIDO) + ' ' + RTRIM(P.NOMBRE))", _
                "Proveedor", "CONVERT(VARCHAR(10),C.FECHACOMPRA,103)", "Fecha", "RTRIM(S.NUMSUCURSAL) + ' ' + RTRIM(S.DESSUCURSAL)", "Sucursal", "", "", "", "", 0, "100")
                If Campo_clave_tablas <> "0" Then
                    TextBox2.Tag = Campo_clave_tablas
                    TextBox2.Text = Campo_numero_tablas
                End If
            ElseIf FlatRadioButton5.Checked = True Then

                ' Adjustment mode: the first adjustment row fixes the product. Before that row is
                ' reached, the first transfer row seen supplies Prod, the egg whose discard
                ' product is allowed.
                If dtOrigenCostoHuevos.Rows.Count > 0 Then
                    For i = 0 To dtOrigenCostoHuevos.Rows.Count - 1
                        If dtOrigenCostoHuevos.Rows(i)("CODAJUSTE") <> "0" Then
                            Var = ("CODPRODUCTO = " & dtOrigenCostoHuevos.Rows(i)("CODPRODUCTO") & " AND ")
                            Exit For
                        End If
                        If Prod = 0 AndAlso dtOrigenCostoHuevos.Rows(i)("CODTRANSFERENCIA") <> "0" Then
                            Prod = dtOrigenCostoHuevos.Rows(i)("CODPRODUCTO")
                        End If
                    Next
                End If
                ' Without an adjustment row, only discard products are offered: those configured
                ' for Prod, or any configured discard when no transfer exists. For example, with
                ' rows [Transferencia product 15, Compra], Prod = 15 and Var becomes "CODPRODUCTO
                ' IN (SELECT CODHUEVODESCARTE ... WHERE CODHUEVO = 15) AND ".
                If Var = "" Then
                    If Prod <> 0 Then
                        Var = "CODPRODUCTO IN (SELECT CODHUEVODESCARTE FROM PRODUCCIONCONFIGHUEVOS WHERE CODHUEVO = " & Prod & ") AND "
                    Else
                        Var = "CODPRODUCTO IN (SELECT CODHUEVODESCARTE FROM PRODUCCIONCONFIGHUEVOS ) AND "
                    End If
                End If
                Buscar_Tabla("AJUSTE C INNER JOIN TIPOCOMPROBANTE T ON C.CODCOMPROBANTE = T.CODCOMPROBANTE INNER JOIN SUCURSAL S ON S.CODSUCURSAL = C.CODSUCURSAL INNER JOIN AJUSTEDETALLE CD ON CD.CODAJUSTE = C.CODAJUSTE", "LTRIM(RTRIM(T.NUMTIPOCOMPRO) + ' ' + RTRIM(C.NUMAJUSTE))", "C.CODAJUSTE", "RTRIM(C.NUMAJUSTE)", _
                "Buscar Ajustes", Var & "C.CODSUCLOTE = " & Val(TextBox4.Text) & " AND  C.CODCOMPROBANTE = " & TextBox1.Tag & "  AND " & "C.CODAJUSTE NOT IN (SELECT PRO.CODAJUSTE FROM PRODUCCIONHUEVOINGRESO PRO WHERE PRO.CODAJUSTE = C.CODAJUSTE) " & "AND C.CODEMPRESA =", "", "", "CONVERT(VARCHAR(10),C.FECHAAJUSTE,103)", "Fecha", "RTRIM(S.NUMSUCURSAL) + ' ' + RTRIM(S.DESSUCURSAL)", "Sucursal", "", "", "", "", "", "", 0, "100")
                If Campo_clave_tablas <> "0" Then
                    TextBox2.Tag = Campo_clave_tablas
                    TextBox2.Text = Campo_numero_tablas
                End If

            End If
            e.Handled = True
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Enter moves to the quantity only if it is editable. '*' opens the product lookup, which is
    ''' possible only in modes 3 and 4 where this box is writable.
    ''' </summary>
    Private Sub TextBox3_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox3.KeyPress 'evento que se procesa al presiona una tecla en el control textBox3

        Dim KeyAscii As Short = Asc(e.KeyChar)
        If KeyAscii = 13 Then
            If TxtMoneda1.ReadOnly = False Then
                TxtMoneda1.Focus()
            End If
        End If

        If KeyAscii = 42 And TextBox3.ReadOnly = False Then
            Buscar_Tabla("PRODUCTOS", "DESPRODUCTO", "CODPRODUCTO", "CODIGOBARRA", _
            "Buscar Productos", "", "", "", "CODIGOORIGINAL", "Código Original", "CONVERT(VARCHAR, FECHAINGRESO, 103)", "Ingreso", "", "", "", "", "", "", 0, "100")

            ' On a choice, Tag keeps CODPRODUCTO for the row, Text shows the barcode (CODIGOBARRA)
            ' used for duplicate checks, and Label4 gets the description stored as DESCRIPCION.
            If Campo_clave_tablas <> "0" Then
                TextBox3.Tag = Campo_clave_tablas
                TextBox3.Text = Campo_numero_tablas
                Label4.Text = Campo_descripcion_tablas
            End If
            e.Handled = True
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub
    ''' <summary>
    ''' Enter on the quantity box is the usual way to add a line. In modes 2, 3 and 4 the subtotal
    ''' is recomputed first; for example, 12.5 × 3.2 gives 40 in TxtMoneda4. CDec needs both boxes
    ''' to hold numbers.
    ''' </summary>
    Private Sub TxtMoneda1_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda1.KeyPress 'evento que se procesa al presiona una tecla en el control TxtMoneda1
        Dim KeyAscii As Short = Asc(e.KeyChar)
        If KeyAscii = 13 Then
            If TxtMoneda1.ReadOnly = False Then
                If FlatRadioButton3.Checked = True Or FlatRadioButton2.Checked = True Then ' --> Esto solo si esta seleccionado el tipo de transaccion Costo Indirecto o Compra
                    If Not TxtMoneda1.Text.Equals("") And Not TxtMoneda3.Text.Equals("") Then
                        TxtMoneda4.TextoSQL(CDec(TxtMoneda1.Text) * CDec(TxtMoneda3.Text))
                    End If
                End If
                If FlatRadioButton4.Checked = True Then ' --> Esto solo si esta seleccionado el tipo de transaccion Costo Directo
                    If Not TxtMoneda1.Text.Equals("") And Not TxtMoneda3.Text.Equals("") Then
                        TxtMoneda4.TextoSQL(CDec(TxtMoneda1.Text) * CDec(TxtMoneda3.Text))
                    End If
                End If
            End If
            ' Runs even when the quantity box is read-only (modes 1 and 5). In those modes the
            ' subtotal was already filled by TextBox2_Validated.
            agregarDetalle()
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub
    ''' <summary>
    ''' Up and Down arrows cycle through TextBox1, TextBox2, TextBox3 and TxtMoneda1. Up from
    ''' TextBox1 wraps to the quantity box, and Down from the quantity box does nothing. Focus may
    ''' land on read-only boxes.
    ''' </summary>
    Private Sub TextBox1_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox1.KeyDown ' evento que se procesa al presionar una tecla
        Select Case e.KeyCode
            Case Keys.Up
                TxtMoneda1.focus()

            Case Keys.Down
                TextBox2.focus()

        End Select
    End Sub
    Private Sub TextBox2_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox2.KeyDown ' evento que se procesa al presionar una tecla
        Select Case e.KeyCode
            Case Keys.Up
                TextBox1.focus()

            Case Keys.Down
                TextBox3.focus()

        End Select
    End Sub
    Private Sub TextBox3_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox3.KeyDown ' evento que se procesa al presionar una tecla
        Select Case e.KeyCode

            Case Keys.Up
                TextBox2.focus()

            Case Keys.Down
                TxtMoneda1.focus()

        End Select
    End Sub
    Private Sub TxtMoneda1_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtMoneda1.KeyDown ' evento que se procesa al presionar una tecla
        Select Case e.KeyCode
            Case Keys.Up
                TextBox3.focus()

            Case Keys.Down

        End Select
    End Sub
    ''' <summary>
    ''' A throwaway Button is passed to the validation helper, and whatever it returns is shown
    ''' through Mensaje in WinPopup1. The same pattern is used for products in TextBox3_Validated.
    ''' </summary>
    Private Sub TextBox1_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox1.Validated
        Dim Btn As New Button
        Mensaje(funcion.validacion_codigo_tabla_dependiente(Btn, TextBox1, Label6, "CODCOMPROBANTE", "TIPOCOMPROBANTE", "DESCOMPROBANTE", "NUMTIPOCOMPRO", EmpCodigo), WinPopup1)
    End Sub

    ''' <summary>
    ''' Runs only when both receipt type and number are filled. It turns the typed number into a
    ''' document key in TextBox2.Tag, using the same product restrictions as the '*' lookup. It then
    ''' loads product, quantity, cost and subtotal from that document's detail.
    ''' </summary>
    Private Sub TextBox2_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox2.Validated
        ' Variables propias de esta función
        Dim Btn As New Button
        If Not TextBox1.Text.Equals("") And Not TextBox2.Text.Equals("") Then
            Dim Cab As Long = Nothing
            Dim Prod As Long = Nothing
            Dim Var As String
            Var = ""
            Dim i As Integer
            ' Var is rebuilt exactly as in TextBox2_KeyPress so that typing a number accepts the
            ' same documents the lookup would offer. Any change to one copy needs the same change
            ' in the other.
            If FlatRadioButton1.Checked = True Then  ' VALIDACIÓN PARA LAS TRANSFERENCIAS
                If dtOrigenCostoHuevos.Rows.Count > 0 Then
                    For i = 0 To dtOrigenCostoHuevos.Rows.Count - 1
                        If dtOrigenCostoHuevos.Rows(i)("CODTRANSFERENCIA") <> "0" Then
                            Var = ("CODPRODUCTO = " & dtOrigenCostoHuevos.Rows(i)("CODPRODUCTO") & " AND ")
                            Exit For
                        End If
                    Next
                    If i < dtOrigenCostoHuevos.Rows.Count Then
                        Prod = dtOrigenCostoHuevos.Rows(i)("CODPRODUCTO")
                    End If
                Else
                    If Var = "" Then
                        Var = "CODPRODUCTO IN (SELECT CODHUEVO FROM PRODUCCIONCONFIGHUEVOS) AND "
                    End If
                End If
                ' The last item of the filter names the document number column (here
                ' T.NUMTRANSFERENCIA), which is compared with the typed TextBox2.Text.
                TextBox2.Tag = funcion.Validar_Tabla("T.CODTRANSFERENCIA", "TRANFERENCIA T INNER JOIN TRANSFERENCIASDETALLE TD ON T.CODTRANSFERENCIA = TD.CODTRANSFERENCIA", Var & _
                 "T.CODTRANSFERENCIA NOT IN (SELECT PRO.CODTRANSFERENCIA FROM PRODUCCIONHUEVOINGRESO PRO WHERE PRO.CODTRANSFERENCIA = T.CODTRANSFERENCIA) AND T.CODCOMPROBANTE = " & TextBox1.Tag & _
                  "  AND T.CODSUCLOTE = " & Val(TextBox4.Text) & " AND T.NUMTRANSFERENCIA", TextBox2.Text, EmpCodigo)
            ElseIf FlatRadioButton2.Checked = True Then  ' VALIDACIÓN PARA LAS COMPRAS
                TextBox2.Tag = funcion.Validar_Tabla("C.CODCOMPRA", "COMPRAS C INNER JOIN COMPRASDETALLE CD ON CD.CODCOMPRA = C.CODCOMPRA", Var & _
                "C.CODCOMPRA NOT IN (SELECT PRO.CODCOMPRA FROM PRODUCCIONHUEVOINGRESO PRO WHERE PRO.CODCOMPRA = C.CODCOMPRA) AND " & _
                " CD.CODSUCLOTE = " & Val(TextBox4.Text) & " AND C.CODCOMPROBANTE = " & TextBox1.Tag & " AND C.NUMCOMPRA", TextBox2.Text, EmpCodigo)
            ElseIf FlatRadioButton5.Checked = True Then  ' VALIDACIÓN PARA LOS AJUSTES
                If dtOrigenCostoHuevos.Rows.Count > 0 Then
                    For i = 0 To dtOrigenCostoHuevos.Rows.Count - 1
                        If dtOrigenCostoHuevos.Rows(i)("CODAJUSTE") <> "0" Then
                            Var = ("CODPRODUCTO = " & dtOrigenCostoHuevos.Rows(i)("CODPRODUCTO") & " AND ")
                            Exit For
                        End If
                        If Prod = 0 AndAlso dtOrigenCostoHuevos.Rows(i)("CODTRANSFERENCIA") <> "0" Then
                            Prod = dtOrigenCostoHuevos.Rows(i)("CODPRODUCTO")
                        End If
                    Next
                End If
                If Var = "" Then
                    If Prod <> 0 Then
                        Var = "CODPRODUCTO IN (SELECT CODHUEVODESCARTE FROM PRODUCCIONCONFIGHUEVOS WHERE CODHUEVO = " & Prod & ") AND "
                    Else
                        Var = "CODPRODUCTO IN (SELECT CODHUEVODESCARTE FROM PRODUCCIONCONFIGHUEVOS ) AND "
                    End If
                End If
                TextBox2.Tag = funcion.Validar_Tabla("C.CODAJUSTE", "AJUSTE C INNER JOIN AJUSTEDETALLE CD ON CD.CODAJUSTE = C.CODAJUSTE", Var & _
                 "C.CODAJUSTE NOT IN (SELECT PRO.CODAJUSTE FROM PRODUCCIONHUEVOINGRESO PRO WHERE PRO.CODAJUSTE = C.CODAJUSTE) AND C.CODSUCLOTE = " & Val(TextBox4.Text) & _
                  " AND C.CODCOMPROBANTE = " & TextBox1.Tag & " AND C.NUMAJUSTE", TextBox2.Text, EmpCodigo)
            End If
            ' A key of 0 means no matching document. The number is cleared and focus returns so an
            ' unmatched document cannot be added in modes 1 and 2.
            If TextBox2.Tag = 0 Then '   <------ si el campo es igual a cero
                Mensaje("El comprobante ingresado no existe", WinPopup1)
                TextBox2.Text = ""
                TextBox2.Focus()
            Else
                ' On a match, the product comes from the document's detail table and its barcode
                ' and description from PRODUCTOS. Quantity and cost are read from the detail
                ' columns of the chosen source kind, and the subtotal is quantity × cost; for
                ' example, 100 × 2.5 = 250.
                If FlatRadioButton1.Checked = True Then   'TRANSFERENCIAS
                    TextBox3.Tag = funcion.Validar_Tabla_Sin_Empresa("CODPRODUCTO", "TRANSFERENCIASDETALLE", "CODTRANSFERENCIA", TextBox2.Tag)
                    TextBox3.Text = Funcion.Descripcion_Tabla("CODIGOBARRA", "PRODUCTOS", "CODPRODUCTO", TextBox3.Tag, EmpCodigo)
                    Label4.Text = Funcion.Descripcion_Tabla("DESPRODUCTO", "PRODUCTOS", "CODPRODUCTO", TextBox3.Tag, EmpCodigo)
                    TxtMoneda1.TextoSQL(CDec(funcion.Descripcion_Tabla("''), (CANTIDADTRANFERENCIA", "TRANSFERENCIASDETALLE", "CODTRANSFERENCIA = " & TextBox2.Tag & "--", TextBox2.Tag, EmpCodigo)))
                    TxtMoneda3.TextoSQL(CDec(funcion.Descripcion_Tabla("''), (COSTOPROMEDIO", "TRANSFERENCIASDETALLE", "CODTRANSFERENCIA = " & TextBox2.Tag & "--", TextBox2.Tag, EmpCodigo)))
                    TxtMoneda4.TextoSQL(CDec(TxtMoneda1.Text) * CDec(TxtMoneda3.Text))
                ElseIf FlatRadioButton2.Checked = True Then   'COMPRAS
                    TextBox3.Tag = funcion.Validar_Tabla_Sin_Empresa("CODPRODUCTO", "COMPRASDETALLE", "CODCOMPRA", TextBox2.Tag)
                    TextBox3.Text = Funcion.Descripcion_Tabla("CODIGOBARRA", "PRODUCTOS", "CODPRODUCTO", TextBox3.Tag, EmpCodigo)
                    Label4.Text = Funcion.Descripcion_Tabla("DESPRODUCTO", "PRODUCTOS", "CODPRODUCTO", TextBox3.Tag, EmpCodigo)
                    TxtMoneda1.TextoSQL(CDec(funcion.Descripcion_Tabla("''), (CANTIDADCOMPRA", "COMPRASDETALLE", "CODCOMPRA = " & TextBox2.Tag & "--", TextBox2.Tag, EmpCodigo)))
                    TxtMoneda3.TextoSQL(CDec(funcion.Descripcion_Tabla("''), (COSTOUNITARIO", "COMPRASDETALLE", "CODCOMPRA = " & TextBox2.Tag & "--", TextBox2.Tag, EmpCodigo)))
                    TxtMoneda4.TextoSQL(CDec(TxtMoneda1.Text) * CDec(TxtMoneda3.Text))
                ElseIf FlatRadioButton5.Checked = True Then ' AJUSTES
                    TextBox3.Tag = funcion.Validar_Tabla_Sin_Empresa("CODPRODUCTO", "AJUSTEDETALLE", "CODAJUSTE", TextBox2.Tag)
                    TextBox3.Text = Funcion.Descripcion_Tabla("CODIGOBARRA", "PRODUCTOS", "CODPRODUCTO", TextBox3.Tag, EmpCodigo)
                    Label4.Text = Funcion.Descripcion_Tabla("DESPRODUCTO", "PRODUCTOS", "CODPRODUCTO", TextBox3.Tag, EmpCodigo)
                    TxtMoneda1.TextoSQL(CDec(funcion.Descripcion_Tabla("''), (CANTIDADAJUSTE", "AJUSTEDETALLE", "CODAJUSTE = " & TextBox2.Tag & "--", TextBox2.Tag, EmpCodigo)))
                    TxtMoneda3.TextoSQL(CDec(funcion.Descripcion_Tabla("''), (COSTOPROMEDIO", "AJUSTEDETALLE", "CODAJUSTE = " & TextBox2.Tag & "--", TextBox2.Tag, EmpCodigo)))
                    TxtMoneda4.TextoSQL(CDec(TxtMoneda1.Text) * CDec(TxtMoneda3.Text))
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' In modes 3 and 4 only, the product is validated by barcode and, if the box is not empty, its
    ''' COSTOPP is loaded as the unit cost. ISNULL turns a missing cost into 0, which agregarDetalle
    ''' then rejects with "Producto sin Costo".
    ''' </summary>
    Private Sub TextBox3_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox3.Validated
        If FlatRadioButton3.Checked = True Then   ' VALIDACION PARA EL CAMPO CODIGO DE BARRA DEL PRODUCTO
            Dim Btn As New Button
            Mensaje(funcion.validacion_codigo_tabla_dependiente(Btn, TextBox3, Label4, "CODPRODUCTO", "PRODUCTOS", "DESPRODUCTO", "CODIGOBARRA", EmpCodigo), WinPopup1)
            If Not TextBox3.Text.Equals("") Then
                TxtMoneda3.TextoSQL(CDec(funcion.Descripcion_Tabla("''), ISNULL(COSTOPP, 0", "PRODUCTOS", "CODPRODUCTO", TextBox3.Tag, EmpCodigo)))
            End If
        End If
        If FlatRadioButton4.Checked = True Then   ' VALIDACION PARA EL CAMPO CODIGO DE BARRA DEL PRODUCTO
            Dim Btn As New Button
            Mensaje(funcion.validacion_codigo_tabla_dependiente(Btn, TextBox3, Label4, "CODPRODUCTO", "PRODUCTOS", "DESPRODUCTO", "CODIGOBARRA", EmpCodigo), WinPopup1)
            If Not TextBox3.Text.Equals("") Then
                TxtMoneda3.TextoSQL(CDec(funcion.Descripcion_Tabla("''), ISNULL(COSTOPP, 0", "PRODUCTOS", "CODPRODUCTO", TextBox3.Tag, EmpCodigo)))
            End If
        End If
    End Sub

    ''' <summary>
    ''' Fires for both the button being unchecked and the one being checked, but it only acts on
    ''' whichever is checked. Any mode switch clears the line being entered. Modes 1 and 5 take
    ''' product and quantity from the document; mode 2 lets the quantity be typed; modes 3 and 4
    ''' skip documents and ask for a product.
    ''' </summary>
    Private Sub FlatRadioButton1_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles FlatRadioButton1.CheckedChanged, FlatRadioButton2.CheckedChanged, _
    FlatRadioButton3.CheckedChanged, FlatRadioButton4.CheckedChanged, FlatRadioButton5.CheckedChanged 'evento que se procesa al presiona un checked en el control FlatRadioButton

        If FlatRadioButton1.Checked = True Then
            LimpiarDetalle()
            TextBox1.ReadOnly = False
            TextBox2.ReadOnly = False
            TextBox3.ReadOnly = True
            TxtMoneda1.ReadOnly = True
        End If

        If FlatRadioButton2.Checked = True Then

            LimpiarDetalle()
            TextBox1.ReadOnly = False
            TextBox2.ReadOnly = False
            TextBox3.ReadOnly = True
            TxtMoneda1.ReadOnly = False
        End If
        If FlatRadioButton3.Checked = True Then

            LimpiarDetalle()
            TextBox1.ReadOnly = True
            TextBox2.ReadOnly = True
            TextBox3.ReadOnly = False
            TxtMoneda1.ReadOnly = False
        End If

        If FlatRadioButton4.Checked = True Then

            LimpiarDetalle()
            TextBox1.ReadOnly = True
            TextBox2.ReadOnly = True
            TextBox3.ReadOnly = False
            TxtMoneda1.ReadOnly = False
        End If
        If FlatRadioButton5.Checked = True Then

            LimpiarDetalle()
            TextBox1.ReadOnly = False
            TextBox2.ReadOnly = False
            TextBox3.ReadOnly = True
            TxtMoneda1.ReadOnly = True
        End If
    End Sub

    ''' <summary>
    ''' Starts a fresh line by clearing the entry area, which also puts estadoDetalle back to append
    ''' mode.
    ''' </summary>
    Sub agregarNuevoDetalle()
        LimpiarDetalle()
    End Sub

    ''' <summary>
    ''' Validates the entry for the checked mode, then appends or overwrites the row and refreshes
    ''' the grid. Modes 1 and 2 are checked by document; all other modes (indirect cost, direct cost
    ''' and adjustment) are checked by product, quantity and cost.
    ''' </summary>
    Sub agregarDetalle()
        ' Validaciones
        If FlatRadioButton1.Checked = True Or FlatRadioButton2.Checked = True Then
            If TextBox1.Text.Equals("") Or TextBox2.Text.Equals("") Then
                Mensaje("Ingrese un Comprobante", WinPopup1)
                TextBox1.focus()
                Exit Sub
            End If
            ' Duplicate check on the receipt type and number pair. When editing (estadoDetalle =
            ' 2), the row being edited is skipped; for example, editing row 3 of 4 compares only
            ' rows 1, 2 and 4.
            Dim can As Long = dtOrigenCostoHuevos.Rows.Count ' en esta variable guardamos la cantidad de filas que hay
            For lin As Long = 1 To can
                If estadoDetalle = 2 And lin <> Linea Then
                    If (dtOrigenCostoHuevos.Rows(lin - 1)("COMPROBANTE") = TextBox1.Text And dtOrigenCostoHuevos.Rows(lin - 1)("NUMERO") = TextBox2.Text) Then
                        Mensaje("Ya existe este codigo en el detalle", WinPopup1)
                        TextBox2.focus()
                        Exit Sub
                    End If
                Else
                    If estadoDetalle = 0 Then
                        If (dtOrigenCostoHuevos.Rows(lin - 1)("COMPROBANTE") = TextBox1.Text And dtOrigenCostoHuevos.Rows(lin - 1)("NUMERO") = TextBox2.Text) Then
                            Mensaje("Ya existe este codigo en el detalle", WinPopup1)
                            TextBox2.focus()
                            Exit Sub
                        End If
                    End If
                End If
            Next
        Else
            ' Product-based checks: a product is required, and quantity and cost must be numeric
            ' and non-zero. A zero cost sends focus back to the product, since the cost comes from
            ' the product.
            If TextBox3.Text.Equals("") Then
                Mensaje("Ingrese un Producto", WinPopup1)
                TextBox3.focus()
                Exit Sub
            End If
            ' VALIDACION PARA LA CANTIDAD CARGADA EN EL PRODUCTO
            If Not IsNumeric(TxtMoneda1.Text) Then
                Mensaje("Ingrese la Cantidad", WinPopup1)
                TxtMoneda1.focus()
                Exit Sub
            End If
            If CDec(TxtMoneda1.Text) = 0 Then
                Mensaje("Ingrese la Cantidad", WinPopup1)
                TxtMoneda1.focus()
                Exit Sub
            End If
            ' VALIDACION PARA EL CAMPO DEL COSTO DEL PRODUCTO
            If Not IsNumeric(TxtMoneda3.Text) Then
                Mensaje("Producto sin Costo", WinPopup1)
                TextBox3.focus()
                Exit Sub
            End If
            If CDec(TxtMoneda3.Text) = 0 Then
                Mensaje("Producto sin Costo", WinPopup1)
                TextBox3.focus()
                Exit Sub
            End If
            ' The same duplicate rule as above, but on barcode, so one product can appear only
            ' once among these lines.
            Dim can As Long = dtOrigenCostoHuevos.Rows.Count ' en esta variable guardamos la cantidad de filas que hay
            For lin As Long = 1 To can
                If estadoDetalle = 2 And lin <> Linea Then
                    If dtOrigenCostoHuevos.Rows(lin - 1)("CODIGOBARRA") = TextBox3.Text Then
                        Mensaje("Ya existe este codigo en el detalle", WinPopup1)
                        TextBox3.focus()
                        Exit Sub
                    End If
                Else
                    If estadoDetalle = 0 Then
                        If dtOrigenCostoHuevos.Rows(lin - 1)("CODIGOBARRA") = TextBox3.Text Then
                            Mensaje("Ya existe este codigo en el detalle", WinPopup1)
                            TextBox3.focus()
                            Exit Sub
                        End If
                    End If
                End If
            Next
        End If
        ' Blank amounts become 0 so MakeDataSet never stores empty text. In practice this applies
        ' only to modes 1 and 2, because the other modes have already rejected blanks.
        If TxtMoneda1.Text.Equals("") Then
            TxtMoneda1.TextoSQL(0)
        End If
        If TxtMoneda3.Text.Equals("") Then
            TxtMoneda3.TextoSQL(0)
        End If
        If TxtMoneda4.Text.Equals("") Then
            TxtMoneda4.TextoSQL(0)
        End If
        ' Order matters: the row is written first, then the grid style is rebuilt, then the entry
        ' area is cleared. MakeDataSet reads the boxes, so clearing earlier would store blanks.
        MakeDataSet()
        MakeDataStyle()
        LimpiarDetalle()
        If dtOrigenCostoHuevos.Rows.Count <= 0 Then
            dgDetalle.TableStyles.Clear()
            dgDetalle.DataSource = Nothing
        Else
            dgDetalle.DataSource = dtOrigenCostoHuevos
            Dim p As New DataGridCell(dtOrigenCostoHuevos.Rows.Count - 1, 0)
            dgDetalle.CurrentCell = p
        End If
        FlatRadioButton1.focus()

    End Sub

    ''' <summary>
    ''' Writes the entry boxes into the table. In edit mode it overwrites row Linea and goes back to
    ''' append mode. Otherwise it appends a row whose LIN is Rows.Count + 1, which keeps the rule
    ''' that LIN equals the row's position + 1, and then calls MakeTotales.
    ''' </summary>
    Private Sub MakeDataSet()
        If estadoDetalle = 2 Then
            If FlatRadioButton1.Checked = True Then 'transferencias
                ' TIPO strings written here are matched word for word in CargarLinea, including
                ' "Costo indirecto" versus "Costo Directo". Changing one spelling without the
                ' other stops the row from reloading.
                dtOrigenCostoHuevos.Rows(Linea - 1)("TIPO") = "Transferencia"
                dtOrigenCostoHuevos.Rows(Linea - 1)("CODTRANSFERENCIA") = TextBox2.Tag
                dtOrigenCostoHuevos.Rows(Linea - 1)("CODCOMPRA") = "0"
                dtOrigenCostoHuevos.Rows(Linea - 1)("CODAJUSTE") = "0"
            ElseIf FlatRadioButton2.Checked = True Then ' compras
                dtOrigenCostoHuevos.Rows(Linea - 1)("TIPO") = "Compra"
                dtOrigenCostoHuevos.Rows(Linea - 1)("CODTRANSFERENCIA") = "0"
                dtOrigenCostoHuevos.Rows(Linea - 1)("CODAJUSTE") = "0"
                dtOrigenCostoHuevos.Rows(Linea - 1)("CODCOMPRA") = TextBox2.Tag '--> llenamos el codigo con el valor que ezta en la propiedad TAG del codigo del detalle
            ElseIf FlatRadioButton3.Checked = True Then 'costo indirecto
                dtOrigenCostoHuevos.Rows(Linea - 1)("CODTRANSFERENCIA") = "0"
                dtOrigenCostoHuevos.Rows(Linea - 1)("CODCOMPRA") = "0"
                dtOrigenCostoHuevos.Rows(Linea - 1)("CODAJUSTE") = "0"
                dtOrigenCostoHuevos.Rows(Linea - 1)("TIPO") = "Costo indirecto"
            ElseIf FlatRadioButton4.Checked = True Then 'costo directo
                dtOrigenCostoHuevos.Rows(Linea - 1)("CODTRANSFERENCIA") = "0"
                dtOrigenCostoHuevos.Rows(Linea - 1)("CODCOMPRA") = "0"
                dtOrigenCostoHuevos.Rows(Linea - 1)("CODAJUSTE") = "0"
                dtOrigenCostoHuevos.Rows(Linea - 1)("TIPO") = "Costo Directo"
            ElseIf FlatRadioButton5.Checked = True Then 'ajustes
                dtOrigenCostoHuevos.Rows(Linea - 1)("CODTRANSFERENCIA") = "0"
                dtOrigenCostoHuevos.Rows(Linea - 1)("CODCOMPRA") = "0"
                dtOrigenCostoHuevos.Rows(Linea - 1)("CODAJUSTE") = TextBox2.Tag '--> llenamos el codigo con el valor que ezta en la propiedad TAG del codigo del detalle
                dtOrigenCostoHuevos.Rows(Linea - 1)("TIPO") = "Ajuste"
            End If

            dtOrigenCostoHuevos.Rows(Linea - 1)("COMPROBANTE") = TextBox1.Text
            dtOrigenCostoHuevos.Rows(Linea - 1)("NUMERO") = TextBox2.Text
            dtOrigenCostoHuevos.Rows(Linea - 1)("CODPRODUCTO") = TextBox3.Tag
            dtOrigenCostoHuevos.Rows(Linea - 1)("CODIGOBARRA") = TextBox3.Text '--> llenamos el codigo de barra de producto con el valor que ezta en  el codigo del detalle
            dtOrigenCostoHuevos.Rows(Linea - 1)("DESCRIPCION") = Label4.Text '--> llenamos la descripcion de produco con el valor que ezta en  el codigo del detalle
            ' Amounts are stored as the boxes' text, as formatted by TextoSQL. MakeTotales and
            ' CargarLinea convert them back to Decimal.
            dtOrigenCostoHuevos.Rows(Linea - 1)("CANTIDAD") = TxtMoneda1.Text ' --> llenamos el campo cantidad con el valor que ezta en  el codigo del detalle
            dtOrigenCostoHuevos.Rows(Linea - 1)("COSTO") = TxtMoneda3.Text ' --> llenamos el campo costo con el valor que ezta en  el codigo del detalle
            dtOrigenCostoHuevos.Rows(Linea - 1)("TOTAL") = TxtMoneda4.Text '--> llenamos el campo total con el valor que ezta en  el codigo del detalle

            Linea = 0
            estadoDetalle = 0
        Else
            ' t is the 1-based position of the new row. Because Rows.Add places it last, Rows(t -
            ' 1) below addresses that same row; with 3 existing rows, t = 4 and the row lands at
            ' index 3.
            Dim t As Integer
            t = DirectCast(dtOrigenCostoHuevos.Rows.Count + 1, Integer)
            Dim fila As DataRow
            fila = dtOrigenCostoHuevos.NewRow
            fila("LIN") = t
            dtOrigenCostoHuevos.Rows.Add(fila)

            '------------- mete valores al data set ----------------------

            If FlatRadioButton1.Checked = True Then 'transferencias
                dtOrigenCostoHuevos.Rows(t - 1)("TIPO") = "Transferencia"
                dtOrigenCostoHuevos.Rows(t - 1)("CODTRANSFERENCIA") = TextBox2.Tag
                dtOrigenCostoHuevos.Rows(t - 1)("CODCOMPRA") = "0"
                dtOrigenCostoHuevos.Rows(t - 1)("CODAJUSTE") = "0"
            ElseIf FlatRadioButton2.Checked = True Then 'compras
                dtOrigenCostoHuevos.Rows(t - 1)("TIPO") = "Compra"
                dtOrigenCostoHuevos.Rows(t - 1)("CODTRANSFERENCIA") = "0"
                dtOrigenCostoHuevos.Rows(t - 1)("CODCOMPRA") = TextBox2.Tag '--> llenamos el codigo con el valor que ezta en la propiedad TAG del codigo del detalle
                dtOrigenCostoHuevos.Rows(t - 1)("CODAJUSTE") = "0"
            ElseIf FlatRadioButton3.Checked = True Then 'costo indirecto
                dtOrigenCostoHuevos.Rows(t - 1)("CODTRANSFERENCIA") = "0"
                dtOrigenCostoHuevos.Rows(t - 1)("CODCOMPRA") = "0"
                dtOrigenCostoHuevos.Rows(t - 1)("CODAJUSTE") = "0"
                dtOrigenCostoHuevos.Rows(t - 1)("TIPO") = "Costo indirecto"
            ElseIf FlatRadioButton4.Checked = True Then 'costo directo
                dtOrigenCostoHuevos.Rows(t - 1)("CODTRANSFERENCIA") = "0"
                dtOrigenCostoHuevos.Rows(t - 1)("CODCOMPRA") = "0"
                dtOrigenCostoHuevos.Rows(t - 1)("CODAJUSTE") = "0"
                dtOrigenCostoHuevos.Rows(t - 1)("TIPO") = "Costo Directo"
            ElseIf FlatRadioButton5.Checked = True Then 'ajustes
                dtOrigenCostoHuevos.Rows(t - 1)("CODTRANSFERENCIA") = "0"
                dtOrigenCostoHuevos.Rows(t - 1)("CODCOMPRA") = "0"
                dtOrigenCostoHuevos.Rows(t - 1)("CODAJUSTE") = TextBox2.Tag '--> llenamos el codigo con el valor que ezta en la propiedad TAG del codigo del detalle
                dtOrigenCostoHuevos.Rows(t - 1)("TIPO") = "Ajuste"
            End If

            dtOrigenCostoHuevos.Rows(t - 1)("COMPROBANTE") = TextBox1.Text
            dtOrigenCostoHuevos.Rows(t - 1)("NUMERO") = TextBox2.Text
            dtOrigenCostoHuevos.Rows(t - 1)("CODPRODUCTO") = TextBox3.Tag
            dtOrigenCostoHuevos.Rows(t - 1)("CODIGOBARRA") = TextBox3.Text '--> llenamos el codigo de barra de producto con el valor que ezta en  el codigo del detalle
            dtOrigenCostoHuevos.Rows(t - 1)("DESCRIPCION") = Label4.Text '--> llenamos la descripcion de produco con el valor que ezta en  el codigo del detalle
            dtOrigenCostoHuevos.Rows(t - 1)("CANTIDAD") = TxtMoneda1.Text ' --> llenamos el campo cantidad con el valor que ezta en  el codigo del detalle
            dtOrigenCostoHuevos.Rows(t - 1)("COSTO") = TxtMoneda3.Text ' --> llenamos el campo costo con el valor que ezta en  el codigo del detalle
            dtOrigenCostoHuevos.Rows(t - 1)("TOTAL") = TxtMoneda4.Text '--> llenamos el campo total con el valor que ezta en  el codigo del detalle

        End If
        MakeTotales()
    End Sub

    ''' <summary>
    ''' Rebuilds the grid's table style from scratch on every call. Clearing TableStyles before
    ''' adding keeps exactly one style. The DataGrid applies a style only when its MappingName
    ''' equals the bound table's TableName, so the caller's table must be named
    ''' "dtOrigenCostoHuevos" for these columns to show.
    ''' </summary>
    Private Sub MakeDataStyle()
        Dim ts1 As New DataGridTableStyle
        ts1.MappingName = "dtOrigenCostoHuevos"
        ts1.AlternatingBackColor = Color.LightGray
        ' Sorting stays off so the grid order matches the table order, which the LIN-to-row
        ' mapping in dgDetalle_MouseUp and CargarLinea depends on.
        ts1.AllowSorting = False


        Dim cs1 As DataGridTextBoxColumn
        cs1 = New DataGridTextBoxColumn
        ' LIN is the first column, so grid column 0 is LIN; dgDetalle_MouseUp reads Linea from
        ' that column.
        cs1.MappingName = "LIN"
        cs1.HeaderText = "Nº"
        cs1.Width = 30
        ts1.GridColumnStyles.Add(cs1)

        cs1 = New DataGridTextBoxColumn
        cs1.MappingName = "TIPO"
        cs1.HeaderText = "Tipo"
        cs1.Width = 100
        ts1.GridColumnStyles.Add(cs1)

        cs1 = New DataGridTextBoxColumn
        cs1.MappingName = "COMPROBANTE"
        cs1.HeaderText = "Comprobante"
        cs1.Width = 100
        ts1.GridColumnStyles.Add(cs1)

        cs1 = New DataGridTextBoxColumn
        cs1.MappingName = "NUMERO"
        cs1.HeaderText = "Número"
        cs1.Width = 75
        ts1.GridColumnStyles.Add(cs1)

        cs1 = New DataGridTextBoxColumn
        cs1.MappingName = "CODIGOBARRA"
        cs1.HeaderText = "Producto"
        cs1.Width = 80
        ts1.GridColumnStyles.Add(cs1)

        cs1 = New DataGridTextBoxColumn
        cs1.MappingName = "CANTIDAD"
        cs1.HeaderText = "Cantidad"
        cs1.Width = 80
        cs1.Alignment = HorizontalAlignment.Right
        ts1.GridColumnStyles.Add(cs1)

        cs1 = New DataGridTextBoxColumn
        cs1.MappingName = "COSTO"
        cs1.HeaderText = "Costo"
        cs1.Width = 100
        cs1.Alignment = HorizontalAlignment.Right
        ts1.GridColumnStyles.Add(cs1)

        cs1 = New DataGridTextBoxColumn
        cs1.MappingName = "TOTAL"
        cs1.HeaderText = "Sub Total"
        cs1.Width = 120
        cs1.Alignment = HorizontalAlignment.Right
        ts1.GridColumnStyles.Add(cs1)

        ts1.SelectionBackColor = Color.PaleGreen
        dgDetalle.ReadOnly = True
        dgDetalle.TableStyles.Clear()
        dgDetalle.TableStyles.Add(ts1)
    End Sub

    ''' <summary>
    ''' Deletes the row chosen with the mouse after a Yes/No prompt, then renumbers LIN from 1 so
    ''' positions and LIN match again. Answering No only deselects. Either way the entry area is
    ''' cleared, and the grid is rebound or, when no rows remain, unbound.
    ''' </summary>
    Private Sub EliminarDetalle() 'procedimiento que elimina el detalle
        If Linea <> 0 Then
            If MsgBox("¿Desea eliminar este detalle?", vbQuestion + vbYesNo, "Origen de Costos") = vbYes Then
                Dim ds As New DataSet
                Dim i As Integer = Linea - 1
                ' Linea is reset before deleting so that a failed delete still leaves no row
                ' selected.
                Linea = 0
                Try
                    dtOrigenCostoHuevos.Rows(i).Delete()
                Catch ex As Exception
                    Mensaje("Seleccione una linea!", WinPopup1)
                End Try

                ' Renumbering keeps LIN = position + 1; for example, after deleting row 2 of 4,
                ' the old rows 3 and 4 become 2 and 3.
                For i = 0 To dtOrigenCostoHuevos.Rows.Count - 1
                    dtOrigenCostoHuevos.Rows(i)("Lin") = i + 1
                Next
                estadoDetalle = 0
                MakeTotales()
            Else
                dgDetalle.UnSelect(dgDetalle.CurrentRowIndex)
                If FlatRadioButton1.Checked = True Then
                    FlatRadioButton1.Focus()
                ElseIf FlatRadioButton2.Checked = True Then
                    FlatRadioButton2.Focus()
                ElseIf FlatRadioButton3.Checked = True Then
                    FlatRadioButton3.Focus()
                ElseIf FlatRadioButton4.Checked = True Then
                    FlatRadioButton4.Focus()
                ElseIf FlatRadioButton5.Checked = True Then
                    FlatRadioButton5.Focus()
                End If
            End If
            LimpiarDetalle()
        End If
        ' With no rows left, styles and DataSource are removed so the grid shows nothing.
        ' Otherwise the last row becomes current, as after an add.
        If dtOrigenCostoHuevos.Rows.Count = 0 Then
            dgDetalle.TableStyles.Clear()
            dgDetalle.DataSource = Nothing
        Else
            dgDetalle.DataSource = dtOrigenCostoHuevos
            Dim p As New DataGridCell(dtOrigenCostoHuevos.Rows.Count - 1, 0)
            dgDetalle.CurrentCell = p
        End If

        If FlatRadioButton1.Checked = True Then
            FlatRadioButton1.Focus()
        ElseIf FlatRadioButton2.Checked = True Then
            FlatRadioButton2.Focus()
        ElseIf FlatRadioButton3.Checked = True Then
            FlatRadioButton3.Focus()
        ElseIf FlatRadioButton4.Checked = True Then
            FlatRadioButton4.Focus()
        ElseIf FlatRadioButton5.Checked = True Then
            FlatRadioButton5.Focus()
        End If

    End Sub

    ''' <summary>
    ''' Loads row Linea into the entry boxes and switches to edit mode, so the next add overwrites
    ''' it. The radio button is checked before the boxes are filled because its CheckedChanged
    ''' handler clears the entry area. The row stores only the receipt number, so the receipt key is
    ''' looked up again from it.
    ''' </summary>
    Private Sub CargarLinea()
        LimpiarDetalle()
        Select Case dtOrigenCostoHuevos.Rows(Linea - 1)("TIPO")
            Case "Transferencia" ' si el elemento de la grilla es transferencia
                FlatRadioButton1.Checked = True
                FlatRadioButton1.Focus()
                TextBox1.Text = dtOrigenCostoHuevos.Rows(Linea - 1)("COMPROBANTE")
                TextBox1.Tag = funcion.Validar_Tabla("CODCOMPROBANTE", "TIPOCOMPROBANTE", "NUMTIPOCOMPRO", TextBox1.Text, EmpCodigo)
                Label6.Text = funcion.Descripcion_Tabla("DESCOMPROBANTE", "TIPOCOMPROBANTE", "CODCOMPROBANTE", TextBox1.Tag, EmpCodigo)
                TextBox2.Text = dtOrigenCostoHuevos.Rows(Linea - 1)("NUMERO")
                TextBox2.Tag = dtOrigenCostoHuevos.Rows(Linea - 1)("CODTRANSFERENCIA")
            Case "Ajuste" ' si el elemento de la grilla es ajuste
                FlatRadioButton5.Checked = True
                FlatRadioButton5.Focus()
                TextBox1.Text = dtOrigenCostoHuevos.Rows(Linea - 1)("COMPROBANTE")
                TextBox1.Tag = funcion.Validar_Tabla("CODCOMPROBANTE", "TIPOCOMPROBANTE", "NUMTIPOCOMPRO", TextBox1.Text, EmpCodigo)
                Label6.Text = funcion.Descripcion_Tabla("DESCOMPROBANTE", "TIPOCOMPROBANTE", "CODCOMPROBANTE", TextBox1.Tag, EmpCodigo)
                TextBox2.Text = dtOrigenCostoHuevos.Rows(Linea - 1)("NUMERO")
                TextBox2.Tag = dtOrigenCostoHuevos.Rows(Linea - 1)("CODAJUSTE")

            Case "Compra" ' si el elemento de la grilla es compra
                FlatRadioButton2.Checked = True
                FlatRadioButton2.Focus()
                TextBox1.Text = dtOrigenCostoHuevos.Rows(Linea - 1)("COMPROBANTE")
                TextBox1.Tag = funcion.Validar_Tabla("CODCOMPROBANTE", "TIPOCOMPROBANTE", "NUMTIPOCOMPRO", TextBox1.Text, EmpCodigo)
                Label6.Text = funcion.Descripcion_Tabla("DESCOMPROBANTE", "TIPOCOMPROBANTE", "CODCOMPROBANTE", TextBox1.Tag, EmpCodigo)
                TextBox2.Text = dtOrigenCostoHuevos.Rows(Linea - 1)("NUMERO")
                TextBox2.Tag = dtOrigenCostoHuevos.Rows(Linea - 1)("CODCOMPRA")
            ' Cost rows have no document, so receipt and number are blanked and their Tags set to
            ' "0".
            Case "Costo indirecto" ' si el elemento de la grilla es costo indirecto
                FlatRadioButton3.Checked = True
                FlatRadioButton3.Focus()
                TextBox1.Text = ""
                TextBox1.Tag = "0"
                Label6.Text = ""
                TextBox2.Text = ""
                TextBox2.Tag = "0"
            Case "Costo Directo" ' si el elemento de la grilla es costo directo
                FlatRadioButton4.Checked = True
                FlatRadioButton4.Focus()
                TextBox1.Text = ""
                TextBox1.Tag = "0"
                Label6.Text = ""
                TextBox2.Text = ""
                TextBox2.Tag = "0"

        End Select
        ' Product and amounts are copied back for every type, and the totals are refreshed before
        ' estadoDetalle switches to edit mode.
        TextBox3.Tag = dtOrigenCostoHuevos.Rows(Linea - 1)("CODPRODUCTO")
        TextBox3.Text = dtOrigenCostoHuevos.Rows(Linea - 1)("CODIGOBARRA")
        Label4.Text = dtOrigenCostoHuevos.Rows(Linea - 1)("DESCRIPCION")
        TxtMoneda1.TextoSQL(CDec(dtOrigenCostoHuevos.Rows(Linea - 1)("CANTIDAD")))
        TxtMoneda3.TextoSQL(CDec(dtOrigenCostoHuevos.Rows(Linea - 1)("COSTO")))
        TxtMoneda4.TextoSQL(CDec(dtOrigenCostoHuevos.Rows(Linea - 1)("TOTAL")))
        MakeTotales()
        estadoDetalle = 2
    End Sub

    ''' <summary>
    ''' Hit-tests the click and takes Linea from column 0 (LIN) of that row, then loads it. A click
    ''' on the header or on empty space gives no valid row; the resulting error is swallowed by the
    ''' empty Catch, so nothing loads and Linea keeps its previous value.
    ''' </summary>
    Private Sub dgDetalle_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles dgDetalle.MouseUp
        Try
            Dim myDataGrid As DataGrid
            myDataGrid = DirectCast(sender, DataGrid)
            Dim myHitTestInfo As DataGrid.HitTestInfo
            myHitTestInfo = myDataGrid.HitTest(e.X, e.Y)
            Linea = Me.dgDetalle.Item(myHitTestInfo.Row, 0)
            dgDetalle.Select(myHitTestInfo.Row)
            CargarLinea()
        Catch ex As Exception
        Finally

        End Try
    End Sub

    ''' <summary>
    ''' After scrolling, focus goes back to the checked mode button so keyboard entry continues from
    ''' the form rather than the grid.
    ''' </summary>
    Private Sub dgDetalle_Scroll(ByVal sender As Object, ByVal e As System.EventArgs) Handles dgDetalle.Scroll
        If FlatRadioButton1.Checked = True Then
            FlatRadioButton1.Focus()
        ElseIf FlatRadioButton2.Checked = True Then
            FlatRadioButton2.Focus()
        ElseIf FlatRadioButton3.Checked = True Then
            FlatRadioButton3.Focus()
        ElseIf FlatRadioButton4.Checked = True Then
            FlatRadioButton4.Focus()
        ElseIf FlatRadioButton5.Checked = True Then
            FlatRadioButton5.Focus()
        End If
    End Sub

    ''' <summary>
    ''' Recomputes the three totals from the whole table. TxtMoneda5 sums the quantities of transfer
    ''' rows and TxtMoneda6 the quantities of adjustment rows; TxtMoneda7 sums TOTAL over all rows.
    ''' For example, a transfer of 100 with subtotal 250, an adjustment of 5 with subtotal 10 and a
    ''' purchase with subtotal 40 give 100, 5 and 300.
    ''' </summary>
    Private Sub MakeTotales()

        Dim rows As Integer
        Dim t1, t2, t3 As Decimal

        For rows = 0 To dtOrigenCostoHuevos.Rows.Count - 1
            If dtOrigenCostoHuevos.Rows(rows)("CODTRANSFERENCIA") <> "0" Then
                t1 += (dtOrigenCostoHuevos.Rows(rows)("CANTIDAD"))
            End If
            If dtOrigenCostoHuevos.Rows(rows)("CODAJUSTE") <> "0" Then
                t2 += (dtOrigenCostoHuevos.Rows(rows)("CANTIDAD"))
            End If
            t3 = (t3 + dtOrigenCostoHuevos.Rows(rows)("TOTAL"))
        Next
        TxtMoneda5.TextoSQL(CDec(t1))
        TxtMoneda6.TextoSQL(CDec(t2))
        TxtMoneda7.TextoSQL(CDec(t3))
    End Sub

    Private Sub TextBox2_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox2.TextChanged

    End Sub

    ''' <summary>
    ''' Does nothing; clicks are handled by Volcar2, which is shown in place of Volcar1 while the
    ''' pointer is over it.
    ''' </summary>
    Private Sub Volcar1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Volcar1.Click

    End Sub

    Private Sub TextBox1_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox1.TextChanged

    End Sub

    Private Sub TextBox2_TextAlignChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox2.TextAlignChanged

    End Sub

    Private Sub TxtMoneda1_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtMoneda1.TextChanged

    End Sub

    Private Sub TextBox3_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox3.TextChanged

    End Sub
End Class
End Namespace

' Drives the keyboard, mouse and button behaviour of a goods-delivery form, and loads its detail
' grids. The record buttons hand off to the form's own Grabar, Cancelar, Eliminar and navigation
' routines. KeyDown handlers move focus along the header fields with the arrow keys. KeyPress
' handlers filter characters, move on with Enter and open an MdBuscador lookup on "*". A lookup
' stores the chosen key in a control's Tag, and later searches read it, so TextBox3's comprobante
' must be chosen before TextBox4's search. CargarDetalle and traerdatosempresa both use the
' form-level reader dr and close it in a Finally block.
Imports System.Drawing.Printing
Imports System.Data
Imports System.Data.SqlClient
Imports stock.MaskedTextBoxID
Imports Funcion.sentFuncion
Imports BD.Datos
Imports APIShopping.Metodos
Imports stock.Constantes_Detalle
Imports SentEntregaMercaderiaManualDE.sentEntregaMercaderiaManual
Imports SentDetallePc.detPc
Imports SentSaldoCliente.saldoCliente
Imports SentEntregaMercaderiaManualDE
Imports APIShopping

Namespace stock
Partial Public Class EntregaMercaderiaRemisionCOPIA22
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Rebuilds the detail data for the remission whose number is in TextBox1. Each row read is
    ''' copied into the line-entry controls: product key in TextBox9.Tag, barcode, description and
    ''' quantity in TxtMoneda13. MakeDataSet(0) then runs and the controls are cleared again, so
    ''' each row starts from empty fields. Once reading ends, the two grids are bound only if their
    ''' tables hold rows.
    ''' </summary>
    Sub CargarDetalle()
        limpiarDetalle()
        ' A new DataSet replaces the previous one before MakeTable runs, so lines from an earlier
        ' load are not carried into myDataSet.
        myDataSet = New DataSet()
        ' Val reads the leading number of the text, so "12abc" gives 12 and text with no leading
        ' digits gives 0.
        dr = drDetalleRemision(Val(TextBox1.Text))
        MakeTable()
        Try
            While dr.Read()
                TextBox9.Tag = dr("CODPRODUCTO")
                TextBox9.Text = dr("CODIGOBARRA")
                TextBox10.Text = dr("DESPRODUCTO")
                TxtMoneda13.Text = dr("CANTIDAD")
                TxtMoneda13.TextoSQL(TxtMoneda13.Text)
                MakeDataSet(0)
                limpiarDetalle()
            End While
        Finally
            ' The outer Try has no Catch. A failure while reading still closes the reader and
            ' binds the grids here, and the exception then leaves the method.
            dr.Close()
            MakeDataStyle()
            MakeDataStyleDetVentas()
            Try
                ' With an empty table, the grid's styles are cleared and its source is set to
                ' Nothing. An empty load therefore leaves both grids unbound and unstyled rather
                ' than showing the previous remission.
                If detEntrega.Rows.Count <> 0 Then
                    dgDetalle.DataSource = myDataSet.tables("detEntrega")
                Else
                    dgDetalle.TableStyles.Clear()
                    dgDetalle.DataSource = Nothing
                End If
                If detEntregaDetVentas.Rows.Count <> 0 Then
                    dgDetVentas.DataSource = myDataSet.tables("detEntregaDetVentas")
                Else
                    dgDetVentas.TableStyles.Clear()
                    dgDetVentas.DataSource = Nothing
                End If
            Catch ex As Exception
                ' Binding errors are only shown in a message box and do not leave the method.
                MsgBox(ex.ToString())
            End Try
        End Try

    End Sub
    ''' <summary>
    ''' Makes the comprobante type, document number and date fields editable again before nuevo2
    ''' runs.
    ''' </summary>
    Private Sub cmdNuevo_Click(sender As Object, e As EventArgs)
        TextBox3.ReadOnly = False
        TextBox4.ReadOnly = False
        TextBox5.ReadOnly = False
        nuevo2()
    End Sub

    ''' <summary>
    ''' Resolves the comprobante code for type number "CON" in the current company. It then reads
    ''' the stamp number and its validity range for that code, this machine's IP and the current
    ''' branch.
    ''' </summary>
    Public Sub traerdatosempresa()
        Dim ComprobanteManual As Integer
        Try
            ComprobanteManual = Validar_Tabla("CODCOMPROBANTE", "TIPOCOMPROBANTE", "NUMTIPOCOMPRO", "CON", Principal.EmpCodigo)
            ' A code of 0 means no matching type. The user is told, and TextBox3 is emptied and
            ' focused for a new choice.
            If ComprobanteManual = 0 Then
                Mensaje("No existe el tipo de comprobante " + TextBox3.Text + " para la secuencia !!!")
                TextBox3.Tag = 0
                TextBox3.Text = ""
                TextBox3.Focus()
            End If
            ' Any failure from here on is shown in a message, and Timbrado and the validity dates
            ' keep whatever they held before.
            dr = sentdetpc.Ultimo(ComprobanteManual, IpMaquina, Principal.EmpCodigo, Principal.SucCodigo)
            Try
                ' When several rows come back, the last one's values stay. When none come back,
                ' Timbrado and the two dates keep their earlier values.
                While dr.Read()
                    Timbrado = dr("NROTIMBRADO")
                    iniciovigencia = dr("FECHAVALIDEZINICIO")
                    finvigencia = dr("FECHAVALIDEZFIN")
                End While
            Catch ex As Exception
                MsgBox(ex.ToString())
            Finally
                dr.Close()
            End Try

        Catch ex As Exception
            MsgBox(ex.ToString())
        End Try
    End Sub
    Private Sub cmdGrabar_Click(sender As Object, e As EventArgs) Handles cmdGrabar.Click
        Grabar()
    End Sub

    Private Sub cmdCancelar_Click(sender As Object, e As EventArgs) Handles cmdCancelar.Click
        Cancelar()
    End Sub

    Private Sub cmdEliminar_Click(sender As Object, e As EventArgs) Handles cmdEliminar.Click
        ' RadioButton1 is unchecked before Eliminar runs, so Eliminar always sees it cleared.
        RadioButton1.Checked = False
        Eliminar()
    End Sub

    Private Sub cmdPrimero_Click(sender As Object, e As EventArgs) Handles cmdPrimero.Click
        Primero()
    End Sub

    Private Sub cmdAnterior_Click(sender As Object, e As EventArgs) Handles cmdAnterior.Click
        Anterior()
    End Sub

    Private Sub cmdSiguiente_Click(sender As Object, e As EventArgs) Handles cmdSiguiente.Click
        Siguiente()
    End Sub

    Private Sub cmdUltimo_Click(sender As Object, e As EventArgs) Handles cmdUltimo.Click
        Ultimo()
    End Sub

    ''' <summary>
    ''' Puts the word "linea" into txtFocus and focuses it. This hands the hover button's click on
    ''' through that text box.
    ''' </summary>
    Private Sub Volcar2_Click(sender As Object, e As EventArgs)
        txtFocus.Text = "linea"
        txtFocus.Focus()
    End Sub

    ''' <summary>
    ''' Volcar1 and Volcar2 take turns being visible. Moving over Volcar1 shows Volcar2, and leaving
    ''' Volcar2 brings Volcar1 back, which gives a hover effect.
    ''' </summary>
    Private Sub Volcar1_MouseMove(sender As Object, e As MouseEventArgs)
        Volcar1.Visible = False
        Volcar2.Visible = True
    End Sub

    Private Sub Volcar2_MouseLeave(sender As Object, e As EventArgs)
        Volcar1.Visible = True
        Volcar2.Visible = False
    End Sub

    Private Sub TextBox9_GotFocus(sender As Object, e As EventArgs)
        MoverLinea(sender, True)
    End Sub

    Private Sub TextBox10_GotFocus(sender As Object, e As EventArgs)
        MoverLinea(sender, True)
    End Sub

    Private Sub txtmoneda3_GotFocus(sender As Object, e As EventArgs) Handles TxtMoneda3.GotFocus
        MoverLinea(sender, True)
    End Sub
    Private Sub txtmoneda4_GotFocus(sender As Object, e As EventArgs) Handles TxtMoneda4.GotFocus
        MoverLinea(sender, True)
    End Sub

    Private Sub TextBox9_LostFocus(sender As Object, e As EventArgs)
        MoverLinea(sender, False)
    End Sub

    Private Sub TextBox10_LostFocus(sender As Object, e As EventArgs)
        MoverLinea(sender, False)
    End Sub

    Private Sub txtmoneda3_LostFocus(sender As Object, e As EventArgs) Handles TxtMoneda3.LostFocus
        MoverLinea(sender, False)
    End Sub
    Private Sub txtmoneda4_LostFocus(sender As Object, e As EventArgs) Handles TxtMoneda4.LostFocus
        MoverLinea(sender, False)
    End Sub

    Private Sub Borrar2_Click(sender As Object, e As EventArgs)

    End Sub

    ''' <summary>
    ''' Sets how many decimals importe fields use for the currency number in TextBox11. A stored
    ''' DECIMALES of 0 gives 0. Any other value, such as 2 or 4, gives the constant
    ''' CANDECIMALESIMPORTE rather than the stored count.
    ''' </summary>
    Public Sub DecimalMoneda()
        decimales = Descripcion_Tabla("DECIMALES", "MONEDA", "NUMMONEDA", TextBox11.Text, Principal.EmpCodigo)
        If decimales = 0 Then
            canDecimales = 0
        Else
            canDecimales = CANDECIMALESIMPORTE
        End If
    End Sub
    ''' <summary>
    ''' A click on a grid row puts that row's first column into Linea and selects the row.
    ''' CargarLinea then loads the line into the entry fields, and focus moves to the quantity box.
    ''' </summary>
    Private Sub dgDetalle_MouseUp(sender As Object, e As MouseEventArgs)
        Try
            Dim grid As DataGrid = sender
            ' HitTest converts the mouse position to a grid cell. Row is -1 when the click misses
            ' the rows.
            Dim HTI As DataGrid.HitTestInfo = grid.HitTest(e.X, e.Y)

            Linea = dgDetalle.Item(HTI.Row, 0)
            dgDetalle.Select(HTI.Row)
            CargarLinea()
            TxtMoneda13.Focus()
        Catch
        Finally

        End Try
    End Sub
    ''' <summary>
    ''' GroupBox1 and Panel2 are always enabled or disabled together, by this method and
    ''' HabilitarPaneles.
    ''' </summary>
    Private Sub DehabilitarPaneles()
        GroupBox1.Enabled = False
        Panel2.Enabled = False
    End Sub
    Private Sub HabilitarPaneles()
        GroupBox1.Enabled = True
        Panel2.Enabled = True
    End Sub

    ''' <summary>
    ''' Up and Down walk a fixed focus chain through the header fields, one handler per field. Only
    ''' some handlers set e.Handled, so in the others the key also reaches the text box itself.
    ''' </summary>
    Private Sub TextBox3_KeyDown(sender As Object, e As KeyEventArgs)
        Select Case e.KeyCode
            Case Keys.Up
                TextBox3.Focus()
            Case Keys.Down
                TextBox4.Focus()
        End Select
    End Sub

    ''' <summary>
    ''' Down from the document number skips the date box and goes straight to TextBox30.
    ''' </summary>
    Private Sub TextBox4_KeyDown(sender As Object, e As KeyEventArgs) Handles TextBox4.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox3.Focus()
            Case Keys.Down
                TextBox30.Focus()
        End Select
    End Sub

    Private Sub TextBox5_KeyDown(sender As Object, e As KeyEventArgs) Handles TextBox5.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox4.Focus()
            Case Keys.Down
                TextBox6.Focus()
        End Select
    End Sub
    Private Sub TextBox6_KeyDown(sender As Object, e As KeyEventArgs)
        Select Case e.KeyCode
            Case Keys.Up
                TextBox4.Focus()
            Case Keys.Down
                TextBox6.Focus()
        End Select
    End Sub
    ''' <summary>
    ''' Up is listed so it is accepted but does nothing, and Down moves to TextBox2.
    ''' </summary>
    Private Sub TextBox17_KeyDown(sender As Object, e As KeyEventArgs) Handles TextBox17.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
            Case Keys.Down
                TextBox2.Focus()
        End Select
    End Sub
    Private Sub TextBox29_KeyDown(sender As Object, e As KeyEventArgs) Handles TextBox29.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox6.Focus()
            Case Keys.Down
                TextBox30.Focus()
        End Select
    End Sub

    Private Sub TextBox30_KeyDown(sender As Object, e As KeyEventArgs) Handles TextBox30.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox29.Focus()
            Case Keys.Down
                TextBox31.Focus()
        End Select
    End Sub

    Private Sub TextBox31_KeyDown(sender As Object, e As KeyEventArgs) Handles TextBox31.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox30.Focus()
            Case Keys.Down
                TextBox32.Focus()
        End Select
    End Sub

    Private Sub TextBox32_KeyDown(sender As Object, e As KeyEventArgs) Handles TextBox32.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox31.Focus()
            Case Keys.Down
                TextBox33.Focus()
        End Select
    End Sub

    Private Sub TextBox33_KeyDown(sender As Object, e As KeyEventArgs) Handles TextBox33.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox32.Focus()
            Case Keys.Down
                TextBox37.Focus()
        End Select
    End Sub

    ''' <summary>
    ''' Down goes on to TextBox40 and is marked handled so the text box does not act on it. Up is
    ''' not marked.
    ''' </summary>
    Private Sub TextBox37_KeyDown(sender As Object, e As KeyEventArgs) Handles TextBox37.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox33.Focus()
            Case Keys.Down
                TextBox40.Focus()
                e.Handled = True
        End Select
    End Sub

    Private Sub TextBox38_KeyDown(sender As Object, e As KeyEventArgs) Handles TextBox38.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox37.Focus()
                e.Handled = True
            Case Keys.Down
                TextBox39.Focus()
                e.Handled = True
        End Select
    End Sub

    ''' <summary>
    ''' Both arrows send focus to the quantity box. With TxtMoneda13_KeyDown sending both arrows
    ''' back, Up and Down just toggle between the two line-entry fields.
    ''' </summary>
    Private Sub TextBox9_KeyDown(sender As Object, e As KeyEventArgs)
        Select Case e.KeyCode

            Case Keys.Down
                TxtMoneda13.Focus()
                e.Handled = True
                Exit Sub
        End Select
        Select Case e.KeyCode
            Case Keys.Up
                TxtMoneda13.Focus()
                e.Handled = True
        End Select
    End Sub
    Private Sub TxtMoneda4_KeyDown(sender As Object, e As KeyEventArgs) Handles TxtMoneda4.KeyDown
    End Sub
    Private Sub TxtMoneda13_KeyDown(sender As Object, e As KeyEventArgs) Handles TxtMoneda13.KeyDown
        Select Case e.KeyCode
            Case Keys.Down
                TextBox9.Focus()
                e.Handled = True
                Exit Sub
        End Select
        Select Case e.KeyCode
            Case Keys.Up
                TextBox9.Focus()
                e.Handled = True
        End Select
    End Sub

    Private Sub dgDetalle_KeyDown(sender As Object, e As KeyEventArgs)

    End Sub

    ''' <summary>
    ''' A key not found in StringCadena is set to 0 and swallowed at the end. The "*" check runs
    ''' after this filter, so it opens the comprobante search only if StringCadena contains "*".
    ''' Otherwise "*" is dropped as invalid and no search opens.
    ''' </summary>
    Private Sub TextBox3_KeyPress(sender As Object, e As KeyPressEventArgs)
        Dim KeyAscii As Short = Asc(e.KeyChar)
        If InStr(StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else
            If KeyAscii = 13 Then
                TextBox4.Focus()
            End If
        End If
        If KeyAscii = 42 Then

            ' The search offers only comprobante types that appear in VENTAS or in TRANFERENCIA,
            ' for the current company.
            MdBuscador.Buscar_Tabla_Ultimo("TIPOCOMPROBANTE", "DESCOMPROBANTE", "CODCOMPROBANTE", "NUMTIPOCOMPRO", "Comprobante", "(CODCOMPROBANTE IN (SELECT DISTINCT CODCOMPROBANTE FROM VENTAS) OR CODCOMPROBANTE IN (SELECT DISTINCT CODCOMPROBANTE FROM TRANFERENCIA)) AND " & Principal.EmpCodigo & " = ", "", "", "", "", "", "", "", "", "", "")
            ' A key of 0 means nothing was chosen, and TextBox3 keeps its previous Tag and text.
            If Not MdBuscador.Campo_clave_tablas = 0 Then
                TextBox3.Tag = MdBuscador.Campo_clave_tablas
                TextBox3.Text = MdBuscador.Campo_numero_tablas
            End If
            KeyAscii = 0
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' This field has no character filter. Enter moves to TextBox35, and "*" opens either a sale or
    ''' a transfer search, chosen by the venta and transf flags.
    ''' </summary>
    Private Sub TextBox4_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TextBox4.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        If KeyAscii = 13 Then TextBox35.Focus()
        If KeyAscii = 42 Then

            Dim ds As New DataSet
            If venta = 1 Then
                ' Sales are limited to state 0, the comprobante code held in TextBox3.Tag and
                ' years from 2023 on. The list shows date, number, comprobante type, client
                ' surname, RUC and cédula. TextBox3 must therefore hold a picked comprobante
                ' before this search is used.
                MdBuscador.Buscar_Tabla_Ultimo("VENTAS V INNER JOIN TIPOCOMPROBANTE TC ON V.CODCOMPROBANTE = TC.CODCOMPROBANTE INNER JOIN CLIENTES C ON V.CODCLIENTE = C.CODCLIENTE",
                                                             "CONVERT(VARCHAR(10), V.FECHAVENTA, 103)",
                                                             "V.CODVENTA",
                                                             "V.NUMVENTA",
                                                             "Buscar Venta",
                                                             "V.ESTADO =0 AND V.CODCOMPROBANTE = " & TextBox3.Tag & " AND YEAR(FECHAVENTA)>=2023 AND V.CODEMPRESA = ",
                                                             "",
                                                             "",
                                                             "TC.NUMTIPOCOMPRO",
                                                             "Tipo Comprobante",
                                                             "RTRIM(C.APELLIDO)",
                                                             "Cliente",
                                                             "ISNULL(C.RUC,'')",
                                                             "RUC",
                                                             "ISNULL(C.NUMCEDULA,'')",
                                                             "Cédula")
            ElseIf transf = 1 Then

                ' Transfers from 2018 on are listed with their origin and destination branches.
                ' The transfer number is trimmed for display.
                Buscar_Tabla2("TRANFERENCIA T INNER JOIN SUCURSAL SO ON SO.CODSUCURSAL = T.CODSUCURSAL " _
                                          & " INNER JOIN SUCURSAL SD ON SD.CODSUCURSAL = T.SUCURSALDESTINO " _
                                          & " INNER JOIN TIPOCOMPROBANTE TC ON TC.CODCOMPROBANTE = T.CODCOMPROBANTE",
                                          "CONVERT(VARCHAR(10), T.FECHATRANSFERENCIA, 103)",
                                          "T.CODTRANSFERENCIA",
                                          "RTRIM(T.NUMTRANSFERENCIA)",
                                          "Buscar Transferencia",
                                          "YEAR(T.FECHATRANSFERENCIA)>=2018 AND t.CODEMPRESA =",
                                          "",
                                          "",
                                          "SO.DESSUCURSAL",
                                          "Sucursal Salida",
                                          "SD.DESSUCURSAL",
                                          "Sucursal Destino",
                                          "",
                                          "",
                                          "",
                                          "",
                                          "")

            End If
            ' With a key chosen, the number and the dd/mm/yyyy date (CONVERT style 103) are read
            ' again from the table by that key, not taken from the search screen.
            If MdBuscador.Campo_clave_tablas <> "0" Then
                TextBox4.Tag = MdBuscador.Campo_clave_tablas
                If venta = 1 Then
                    TextBox4.Text = Descripcion_Tabla("RTRIM(NUMVENTA)", "VENTAS", "CODVENTA", TextBox4.Tag, Principal.EmpCodigo)
                    TextBox5.Text = Descripcion_Tabla("CONVERT(VARCHAR(10), FECHAVENTA, 103)", "VENTAS", "CODVENTA", TextBox4.Tag, Principal.EmpCodigo)
                ElseIf transf = 1 Then
                    TextBox4.Text = Descripcion_Tabla("RTRIM(NUMTRANSFERENCIA)", "TRANFERENCIA", "CODTRANSFERENCIA", TextBox4.Tag, Principal.EmpCodigo)
                    TextBox5.Text = Descripcion_Tabla("CONVERT(VARCHAR(10), FECHATRANSFERENCIA, 103)", "TRANFERENCIA", "CODTRANSFERENCIA", TextBox4.Tag, Principal.EmpCodigo)
                End If
            End If

            KeyAscii = 0
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub


    Private Sub TextBox5_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TextBox5.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        ' This builds the separators of a dd/mm/yyyy date. With "15" typed, the next key first
        ' appends "/" and then lands after it, giving "15/0". The same happens at length 5.
        ' Only a digit triggers it, and no key is swallowed here.
        If KeyAscii >= 48 And KeyAscii <= 57 And (TextBox5.Text.Length = 2 Or TextBox5.Text.Length = 5) Then TextBox5.AppendText("/")
        If KeyAscii = 13 Then TextBox6.Focus()
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Uses the same StringCadena filter as TextBox3, but Enter jumps to TextBox35.
    ''' </summary>
    Private Sub TextBox6_KeyPress(sender As Object, e As KeyPressEventArgs)
        Dim KeyAscii As Short = Asc(e.KeyChar)
        If InStr(StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else
            If KeyAscii = 13 Then
                TextBox35.Focus()
            End If
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Accepts only the listed characters: letters including ñ and accented vowels, digits, / &amp;
    ''' # @, space, "*", Backspace and Enter. Anything else is set to 0 and swallowed.
    ''' </summary>
    Private Sub TextBox8_KeyPress(sender As Object, e As KeyPressEventArgs)
        Dim KeyAscii As Short = Asc(e.KeyChar)
        Dim validos
        validos = "abcdefghijklmnñopqrstuvwxyzABCDEFGHIJKLMNÑOPQRSTUVWXYZáéíóúÁÉÍÓÚ/&#@0123456789" & vbBack & vbCr & " *"
        If InStr(validos, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else
            If KeyAscii = 13 Then
                TxtMoneda13.Focus()
            End If
            ' "*" is cleared before the branch search opens, so the asterisk is never typed into
            ' the box.
            If KeyAscii = 42 Then
                KeyAscii = 0
                MdBuscador.Buscar_Tabla("SUCURSAL", "CODSUCURSAL", "NUMSUCURSAL", "DESSUCURSAL", "", "", "", "", "", "", "", "", "", "", "", "", "")
                ' Both the shown number and the Tag are looked up by matching NUMSUCURSAL to the
                ' search result. Tag ends up holding CODSUCURSAL.
                TextBox8.Text = Descripcion_Tabla("NUMSUCURSAL", "SUCURSAL", "NUMSUCURSAL", MdBuscador.Campo_clave_tablas, Principal.EmpCodigo)
                TextBox8.Tag = Descripcion_Tabla("CODSUCURSAL", "SUCURSAL", "NUMSUCURSAL", MdBuscador.Campo_clave_tablas, Principal.EmpCodigo)
            End If
        End If

        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Enter on an empty barcode moves to the Save button, which ends line entry. Any other Enter
    ''' moves to the quantity box.
    ''' </summary>
    Private Sub TextBox9_KeyPress(sender As Object, e As KeyPressEventArgs)
        Dim KeyAscii As Short = Asc(e.KeyChar)
        If KeyAscii = 13 Then
            If TextBox9.Text = "" Then
                Me.cmdGrabar.Focus()
            Else
                TxtMoneda13.Focus()
            End If

        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
        ' "*" runs the product search only while saving is allowed, but the asterisk is swallowed
        ' either way.
        If KeyAscii = 42 Then
            If Me.cmdGrabar.Enabled Then
                buscar()
                e.Handled = True
            End If
            e.Handled = True
        End If

    End Sub

    ''' <summary>
    ''' Enter moves to TextBox15. "*" opens the LINEA search and then rebinds Text to the NUMCODIGO
    ''' column of the table returned for the chosen key. The Tag keeps that key.
    ''' </summary>
    Private Sub TextBox14_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TextBox14.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        If KeyAscii = 13 Then TextBox15.Focus()
        If KeyAscii = 42 Then
            Dim dp As New DataSet
            MdBuscador.Buscar_Tabla("LINEA", "DESLINEA", "CODLINEA", "NUMLINEA", "", "", "", "", "", "", "", "", "", "", "", "", "")
            ' The old Text binding has to be removed first, because adding a second binding to the
            ' same property throws.
            Me.TextBox14.DataBindings.Clear()
            dp.Dispose()
            dp.Clear()
            dp = DsRecorrerTabla("NUMLINEA", "LINEA", "CODLINEA", MdBuscador.Campo_clave_tablas, Principal.EmpCodigo)
            Me.TextBox14.DataBindings.Add(New System.Windows.Forms.Binding("Text", dp, "Table.NUMCODIGO"))
            ' Trim is applied after the binding has filled Text, so padded database values show
            ' without trailing spaces.
            TextBox14.Text = TextBox14.Text.Trim
            TextBox14.Tag = MdBuscador.Campo_clave_tablas
            e.Handled = True
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Same LINEA lookup as TextBox14, with Enter moving on to TextBox16.
    ''' </summary>
    Private Sub TextBox15_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TextBox15.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        If KeyAscii = 13 Then TextBox16.Focus()
        If KeyAscii = 42 Then
            Dim dp As New DataSet
            MdBuscador.Buscar_Tabla("LINEA", "DESLINEA", "CODLINEA", "NUMLINEA", "", "", "", "", "", "", "", "", "", "", "", "", "")
            Me.TextBox15.DataBindings.Clear()
            dp.Dispose()
            dp.Clear()
            dp = DsRecorrerTabla("NUMLINEA", "LINEA", "CODLINEA", MdBuscador.Campo_clave_tablas, Principal.EmpCodigo)
            Me.TextBox15.DataBindings.Add(New System.Windows.Forms.Binding("Text", dp, "Table.NUMCODIGO"))
            TextBox15.Text = TextBox15.Text.Trim
            TextBox15.Tag = MdBuscador.Campo_clave_tablas
            e.Handled = True
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Uses the same character whitelist as TextBox8. "*" opens the branch search, and a non-zero
    ''' result fills Tag, the branch number and Label31's description.
    ''' </summary>
    Private Sub TextBox17_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TextBox17.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        Dim validos
        validos = "abcdefghijklmnñopqrstuvwxyzABCDEFGHIJKLMNÑOPQRSTUVWXYZáéíóúÁÉÍÓÚ/&#@0123456789" & vbBack & vbCr & " *"
        If InStr(validos, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else
            If KeyAscii = 13 Then
                TextBox2.Focus()
            End If
            If KeyAscii = 42 Then
                MdBuscador.Buscar_Tabla_Ultimo("SUCURSAL", "DESSUCURSAL", "CODSUCURSAL", "NUMSUCURSAL", "Sucursal", "", "", "", "", "", "", "", "", "", "", "")
                If Not MdBuscador.Campo_clave_tablas = 0 Then
                    TextBox17.Tag = MdBuscador.Campo_clave_tablas
                    TextBox17.Text = MdBuscador.Campo_numero_tablas
                    Label31.Text = MdBuscador.Campo_descripcion_tablas
                End If
                KeyAscii = 0
            End If
        End If

        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Same pattern as TextBox14 but for RUBRO, with Enter moving to TextBox19.
    ''' </summary>
    Private Sub TextBox18_KeyPress(sender As Object, e As KeyPressEventArgs)
        Dim KeyAscii As Short = Asc(e.KeyChar)
        If KeyAscii = 13 Then TextBox19.Focus()
        If KeyAscii = 42 Then
            Dim ds As New DataSet
            MdBuscador.Buscar_Tabla("RUBRO", "DESRUBRO", "CODRUBRO", "NUMRUBRO", "", "", "", "", "", "", "", "", "", "", "", "", "")
            Me.TextBox18.DataBindings.Clear()
            ds.Dispose()
            ds.Clear()
            ds = DsRecorrerTabla("NUMRUBRO", "RUBRO", "CODRUBRO", MdBuscador.Campo_clave_tablas, Principal.EmpCodigo)
            Me.TextBox18.DataBindings.Add(New System.Windows.Forms.Binding("Text", ds, "Table.NUMCODIGO"))
            TextBox18.Text = TextBox18.Text.Trim
            TextBox18.Tag = MdBuscador.Campo_clave_tablas
            e.Handled = True
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If

    End Sub

    ''' <summary>
    ''' RUBRO lookup again, with Enter moving to TextBox18. The local name dr hides the form's
    ''' reader, so that reader is not touched here.
    ''' </summary>
    Private Sub TextBox16_KeyPress(sender As Object, e As KeyPressEventArgs)
        Dim KeyAscii As Short = Asc(e.KeyChar)
        If KeyAscii = 13 Then TextBox18.Focus()
        If KeyAscii = 42 Then
            Dim dr As New DataSet
            MdBuscador.Buscar_Tabla("RUBRO", "DESRUBRO", "CODRUBRO", "NUMRUBRO", "", "", "", "", "", "", "", "", "", "", "", "", "")
            Me.TextBox16.DataBindings.Clear()
            dr.Dispose()
            dr.Clear()
            dr = DsRecorrerTabla("NUMRUBRO", "RUBRO", "CODRUBRO", MdBuscador.Campo_clave_tablas, Principal.EmpCodigo)
            Me.TextBox16.DataBindings.Add(New System.Windows.Forms.Binding("Text", dr, "Table.NUMCODIGO"))
            TextBox16.Text = TextBox16.Text.Trim
            TextBox16.Tag = MdBuscador.Campo_clave_tablas
            e.Handled = True
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' StringCadena filter first, then the TIPOCOMPROBANTE lookup on "*". Only Text is rebound and
    ''' the Tag is not set. Val turns a non-numeric key into 0 for the row query.
    ''' </summary>
    Private Sub TextBox19_KeyPress(sender As Object, e As KeyPressEventArgs)
        Dim KeyAscii As Short = Asc(e.KeyChar)
        If InStr(StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else
            If KeyAscii = 13 Then
                TextBox20.Focus()
            End If
        End If
        If KeyAscii = 42 Then
            Dim ds As New DataSet
            MdBuscador.Buscar_Tabla("TIPOCOMPROBANTE", "DESCOMPROBANTE", "CODCOMPROBANTE", "NUMTIPOCOMPRO", "", "", "", "", "", "", "", "", "", "", "", "", "")
            Me.TextBox19.DataBindings.Clear()
            ds.Dispose()
            ds.Clear()
            ds = DsRecorrerTabla("NUMTIPOCOMPRO", "TIPOCOMPROBANTE", "CODCOMPROBANTE", Val(MdBuscador.Campo_clave_tablas), Principal.EmpCodigo)
            Me.TextBox19.DataBindings.Add(New System.Windows.Forms.Binding("Text", ds, "Table.NUMCODIGO"))
            TextBox19.Text = TextBox19.Text.Trim
            e.Handled = True
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Same as TextBox19's handler, with Enter moving to TextBox22.
    ''' </summary>
    Private Sub TextBox21_KeyPress(sender As Object, e As KeyPressEventArgs)
        Dim KeyAscii As Short = Asc(e.KeyChar)
        If InStr(StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else
            If KeyAscii = 13 Then
                TextBox22.Focus()
            End If
        End If
        If KeyAscii = 42 Then
            Dim ds As New DataSet
            MdBuscador.Buscar_Tabla("TIPOCOMPROBANTE", "DESCOMPROBANTE", "CODCOMPROBANTE", "NUMTIPOCOMPRO", "", "", "", "", "", "", "", "", "", "", "", "", "")
            Me.TextBox21.DataBindings.Clear()
            ds.Dispose()
            ds.Clear()
            ds = DsRecorrerTabla("NUMTIPOCOMPRO", "TIPOCOMPROBANTE", "CODCOMPROBANTE", Val(MdBuscador.Campo_clave_tablas), Principal.EmpCodigo)
            Me.TextBox21.DataBindings.Add(New System.Windows.Forms.Binding("Text", ds, "Table.NUMCODIGO"))
            TextBox21.Text = TextBox21.Text.Trim
            e.Handled = True
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub


End Class
End Namespace

' Builds the column layout of the detail grid and handles keys, lookups and validation for the
' header and detail boxes of the same partial form. Typed characters are filtered, and '*' in
' TextBox1 opens a search of ESTADISTICO records for the provider held in TextBox6.Tag. Enter, or
' leaving TextBox3, rebuilds the detail grid through ArmarCondicion, which writes the shared
' condition text condicionCCR before AsignarDataBindsGrilla is called. buscar_producto and
' buscar_cheque find a row in the shared detConci table, select it in dgDetalle and mark it
' confirmed. The Up and Down arrows move focus around a cycle of four text boxes.
Namespace Stock
Partial Public Class PedidoResposicion
    Inherits System.Windows.Forms.Form
    ''' <summary>
    ''' Builds one DataGridTableStyle mapped to the table name "detConci" and installs it as
    ''' dgDetalle's only style. A DataGrid applies a style whose MappingName matches the bound
    ''' table's name, so the detail table must carry that name for these headers and widths to show.
    ''' Columns appear in the order they are added, not by field name.
    ''' </summary>
    Private Sub MakeStyleDetalle()
        Dim TextBoxColum As System.Windows.Forms.DataGridTextBoxColumn
        Dim TextCheck As System.Windows.Forms.DataGridBoolColumn
        Dim TableStyleDet As New DataGridTableStyle

        TableStyleDet.MappingName = "detConci"
        TableStyleDet.AlternatingBackColor = Color.LightGray

        'CODPRODUCTO

        TextBoxColum = New DataGridTextBoxColumn
        TextBoxColum.MappingName = "CODPRODUCTO"
        TextBoxColum.HeaderText = "COD"
        TextBoxColum.Width = 5
        TextBoxColum.ReadOnly = False

        ' CODIGO
        TextBoxColum = New DataGridTextBoxColumn
        TextBoxColum.MappingName = "Lin"
        TextBoxColum.HeaderText = "Nº"
        TextBoxColum.Width = 30
        TableStyleDet.GridColumnStyles.Add(TextBoxColum)

        'CODIGO BARRA
        TextBoxColum = New DataGridTextBoxColumn
        TextBoxColum.MappingName = "CODIGOBARRA"
        TextBoxColum.HeaderText = "CODIGO"
        TextBoxColum.Width = 90
        TextBoxColum.ReadOnly = False
        TableStyleDet.GridColumnStyles.Add(TextBoxColum)

        'DESPRODUCTO
        TextBoxColum = New DataGridTextBoxColumn
        TextBoxColum.MappingName = "DESPRODUCTO"
        TextBoxColum.HeaderText = "Descripcion"
        TextBoxColum.Width = 190
        TextBoxColum.ReadOnly = False
        TableStyleDet.GridColumnStyles.Add(TextBoxColum)

        'SUCURSAL 1
        TextBoxColum = New DataGridTextBoxColumn
        ' Each branch column maps a SUCn field. Display order follows the add calls: SUC31, SUC32
        ' and SUC34 come after SUC10, and TOTAL comes before SUC13.
        TextBoxColum.MappingName = "SUC1"
        TextBoxColum.HeaderText = "S. Gerardo"
        TextBoxColum.Width = 60
        TextBoxColum.ReadOnly = False
        TableStyleDet.GridColumnStyles.Add(TextBoxColum)

        'SUCURSAL 2
        TextBoxColum = New DataGridTextBoxColumn
        TextBoxColum.MappingName = "SUC2"
        TextBoxColum.HeaderText = "Toledo"
        TextBoxColum.Width = 60
        TextBoxColum.ReadOnly = False
        TableStyleDet.GridColumnStyles.Add(TextBoxColum)

        'SUCURSAL 3
        TextBoxColum = New DataGridTextBoxColumn
        TextBoxColum.MappingName = "SUC3"
        TextBoxColum.HeaderText = "Matriz"
        TextBoxColum.Width = 60
        TextBoxColum.ReadOnly = False
        TableStyleDet.GridColumnStyles.Add(TextBoxColum)

        'SUCURSAL 4
        TextBoxColum = New DataGridTextBoxColumn
        TextBoxColum.MappingName = "SUC4"
        TextBoxColum.HeaderText = "Mcal L"
        TextBoxColum.Width = 60
        TextBoxColum.ReadOnly = False
        TableStyleDet.GridColumnStyles.Add(TextBoxColum)

        'SUCURSAL 5
        TextBoxColum = New DataGridTextBoxColumn
        TextBoxColum.MappingName = "SUC5"
        TextBoxColum.HeaderText = "Perpetuo"
        TextBoxColum.Width = 60
        TextBoxColum.ReadOnly = False
        TableStyleDet.GridColumnStyles.Add(TextBoxColum)

        'SUCURSAL 6
        TextBoxColum = New DataGridTextBoxColumn
        TextBoxColum.MappingName = "SUC6"
        TextBoxColum.HeaderText = "Centro"
        TextBoxColum.Width = 60
        TextBoxColum.ReadOnly = False
        TableStyleDet.GridColumnStyles.Add(TextBoxColum)

        'SUCURSAL 7
        TextBoxColum = New DataGridTextBoxColumn
        TextBoxColum.MappingName = "SUC7"
        TextBoxColum.HeaderText = "Fdo d M"
        TextBoxColum.Width = 60
        TextBoxColum.ReadOnly = False
        TableStyleDet.GridColumnStyles.Add(TextBoxColum)

        'SUCURSAL 8
        TextBoxColum = New DataGridTextBoxColumn
        TextBoxColum.MappingName = "SUC8"
        TextBoxColum.HeaderText = "Aquidaban"
        TextBoxColum.Width = 60
        TextBoxColum.ReadOnly = False
        TableStyleDet.GridColumnStyles.Add(TextBoxColum)

        'SUCURSAL 9
        TextBoxColum = New DataGridTextBoxColumn
        TextBoxColum.MappingName = "SUC9"
        TextBoxColum.HeaderText = "Maxi II"
        TextBoxColum.Width = 60
        TextBoxColum.ReadOnly = False
        TableStyleDet.GridColumnStyles.Add(TextBoxColum)

        'SUCURSAL 10
        TextBoxColum = New DataGridTextBoxColumn
        TextBoxColum.MappingName = "SUC10"
        TextBoxColum.HeaderText = "Hospital"
        TextBoxColum.Width = 60
        TextBoxColum.ReadOnly = False
        TableStyleDet.GridColumnStyles.Add(TextBoxColum)

        'SUCURSAL 31
        TextBoxColum = New DataGridTextBoxColumn
        TextBoxColum.MappingName = "SUC31"
        TextBoxColum.HeaderText = "Viva Vida"
        TextBoxColum.Width = 60
        TextBoxColum.ReadOnly = False
        TableStyleDet.GridColumnStyles.Add(TextBoxColum)

        'SUCURSAL 32
        TextBoxColum = New DataGridTextBoxColumn
        TextBoxColum.MappingName = "SUC32"
        TextBoxColum.HeaderText = "D. de Vivar"
        TextBoxColum.Width = 60
        TextBoxColum.ReadOnly = False
        TableStyleDet.GridColumnStyles.Add(TextBoxColum)

        'SUCURSAL 34
        TextBoxColum = New DataGridTextBoxColumn
        TextBoxColum.MappingName = "SUC34"
        TextBoxColum.HeaderText = "IPS"
        TextBoxColum.Width = 60
        TextBoxColum.ReadOnly = False
        TableStyleDet.GridColumnStyles.Add(TextBoxColum)

        'TOTAL
        TextBoxColum = New DataGridTextBoxColumn
        TextBoxColum.MappingName = "TOTAL"
        TextBoxColum.HeaderText = "Total"
        TextBoxColum.Width = 60
        TextBoxColum.ReadOnly = False
        TableStyleDet.GridColumnStyles.Add(TextBoxColum)

        'SUCURSAL 13
        TextBoxColum = New DataGridTextBoxColumn
        TextBoxColum.MappingName = "SUC13"
        TextBoxColum.HeaderText = "Stock Depo."
        TextBoxColum.Width = 60
        TextBoxColum.ReadOnly = False
        TableStyleDet.GridColumnStyles.Add(TextBoxColum)

        ' The confirm column is a checkbox that the user cannot click. CONFIRMAR is set only in
        ' code by buscar_producto and buscar_cheque.
        TextCheck = New DataGridBoolColumn
        TextCheck.MappingName = "CONFIRMAR"
        TextCheck.HeaderText = "Confirmar"
        TextCheck.Width = 60
        TextCheck.ReadOnly = True
        TableStyleDet.GridColumnStyles.Add(TextCheck)

        TableStyleDet.SelectionBackColor = Color.SteelBlue
        TableStyleDet.HeaderFont = New Font("Microsoft Sans Serif", 8, FontStyle.Bold)

        ' Clearing first leaves this as the only style. It also prevents a clash with an existing
        ' style of the same MappingName when this method runs again.
        dgDetalle.TableStyles.Clear()
        dgDetalle.TableStyles.Add(TableStyleDet)
        ' Grid-level ReadOnly makes the whole grid non-editable, whatever ReadOnly value the
        ' individual columns carry.
        dgDetalle.ReadOnly = True

        ' The style was added by reference, so this setting still reaches the installed style even
        ' though it comes after the Add.
        TableStyleDet.AllowSorting = False

    End Sub


    ''' <summary>
    ''' Whitelist filter for TextBox1. Enter rebuilds the detail grid when a record is selected and
    ''' the form is in "&amp;Grabar" mode. '*' opens the record search instead of being typed.
    ''' </summary>
    Private Sub TextBox1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox1.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        Dim LCadena
        ' Allowed characters are letters including ñ and accented vowels, digits, / & # @ *,
        ' backspace (8), Enter (13) and space. Any other key sets KeyAscii to 0, and the check at
        ' the end swallows it.
        LCadena = "abcdefghijklmnñopqrstuvwxyzABCDEFGHIJKLMNÑOPQRSTUVWXYZáéíóúÁÉÍÓÚ/&#@0123456789*" & Chr(8) & Chr(13) & " "
        If InStr(LCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else
            If KeyAscii = 13 Then
                ' TextBox1.Tag holds the selected CODESTADISTICO, and a Tag of 0 skips the
                ' rebuild. The caption of cmdGrabar works as the mode flag.
                If TextBox1.Tag <> 0 And cmdGrabar.Text = "&Grabar" Then
                    ArmarCondicion()
                End If
            End If
        End If
        'HABILITO EL USO DEL * PARA LA BUSQUEDA DE REGISTROS POR EL CODIGO DE PROVEEDOR
        If KeyAscii = 42 Then
            KeyAscii = 0
            If CheckBox1.Checked = True Then
                Call MdBuscador.Buscar_Tabla("ESTADISTICO", "CONVERT(VARCHAR(25),FECHAESTADISTICO,103) ", "CAST(CODESTADISTICO AS VARCHAR(5))", "NUMESTADISTICO", "Buscar ESTADISTICO", " CODPROVEEDOR = " & TextBox6.Tag & " AND TIPOPROVEEDOR = 1 AND CODEMPRESA =  ", "", "", "", "", "", "", "", "", "", "", "")
                ' tipoproveedor is a shared field that records which provider type was last
                ' searched.
                tipoproveedor = 1
            Else
                Call MdBuscador.Buscar_Tabla("ESTADISTICO", "CONVERT(VARCHAR(25),FECHAESTADISTICO,103)", "CAST(CODESTADISTICO AS VARCHAR(5))", "NUMESTADISTICO", "Buscar ESTADISTICO", "CODPROVEEDOR = " & TextBox6.Tag & " AND TIPOPROVEEDOR = 0 AND CODEMPRESA =  ", "", "", "", "", "", "", "", "", "", "", "")
                tipoproveedor = 0
            End If
            ' A key of 0 from the search is treated as no selection, so box, Tag and Label2 are
            ' cleared. Otherwise the key goes to Tag, the number to Text and the description to
            ' Label2.
            If MdBuscador.Campo_clave_tablas = 0 Then
                TextBox1.Tag = 0
                TextBox1.Text = ""
                Label2.Text = ""
            Else
                TextBox1.Tag = MdBuscador.Campo_clave_tablas
                TextBox1.Text = MdBuscador.Campo_numero_tablas
                Label2.Text = MdBuscador.Campo_descripcion_tablas
            End If
        End If
        ' Setting Handled stops the rejected or replaced character from being inserted.
        If KeyAscii = 0 Then e.Handled = True

    End Sub

#Region " Rutinas para la validacion de los Datos de Entrada "
    ''' <summary>
    ''' Date-entry filter that accepts digits, '/', backspace and Enter. Any other key replaces the
    ''' text with today's date. Enter moves focus to cmdGrabar.
    ''' </summary>
    Private Sub TextBox4_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        Dim LCadena
        LCadena = "/0123456789" & Chr(8) & Chr(13)

        If InStr(LCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else
            If KeyAscii = 13 Then
                cmdGrabar.Focus()
            End If
        End If
        If KeyAscii = 0 Then
            KeyAscii = 0
            TextBox4.Text = funFecha()
        End If
        ' The handler runs before the typed character is inserted, so a slash is appended when the
        ' trimmed text has 2 or 5 characters. For example, typing 0,1,1,2,2 gives "01", then
        ' "01/1", "01/12", then "01/12/2".
        If KeyAscii <> 8 And e.KeyChar <> "/" Then
            If TextBox4.Text.Trim.Length = 2 Or TextBox4.Text.Trim.Length = 5 Then
                TextBox4.AppendText("/")
            End If
        End If
        If KeyAscii = 0 Then e.Handled = True
    End Sub
    ''' <summary>
    ''' Enter with a non-empty TextBox5 starts the lookup in buscar_cheque.
    ''' </summary>
    Private Sub TextBox5_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox5.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))

        If KeyAscii = 13 Then
            If TextBox5.Text <> "" Then
                buscar_cheque()
            End If
        End If
        If KeyAscii = 0 Then e.Handled = True

    End Sub

    ''' <summary>
    ''' Scans detConci linearly for the first row whose trimmed CODIGOBARRA equals TextBox3.Text.
    ''' The loop counter is 1-based, and Exit For leaves it on the match, so filas - 1 is the
    ''' zero-based row index.
    ''' </summary>
    Private Sub buscar_producto()
        Dim encontrado As Integer = 0
        Dim filas As Integer
        Dim CelCabecera As String
        Dim fila As Integer
        Dim Celda As DataGridCell
        If detConci.Rows.Count > 0 Then
            For filas = 1 To detConci.Rows.Count
                CelCabecera = Funcion.Cadenas.AllTrim(detConci.Rows(filas - 1).Item("CODIGOBARRA"))
                If CelCabecera = TextBox3.Text Then
                    encontrado = 1
                    Exit For
                End If
            Next
        End If

        If encontrado = 0 Then
            MsgBox("El producto no se encuentra en el listado generado")
            TextBox3.Text = ""
            TextBox3.Focus()
        Else
            fila = filas
            ' Column 1 is the barcode column in the style built by MakeStyleDetalle, since the
            ' line-number column is column 0.
            Celda = New DataGridCell(fila - 1, 1)
            dgDetalle.Select(fila - 1)
            dgDetalle.CurrentCell = Celda
            ' The row is marked and CheckBox5 is set only on the first lookup of a product. Repeat
            ' lookups leave both unchanged.
            If detConci.Rows(fila - 1).Item("CONFIRMAR") <> True Then
                detConci.Rows(fila - 1).Item("CONFIRMAR") = True
                CheckBox5.Checked = True
            End If

            ' After this, TextBox3 holds the product's code in Tag and its barcode as text. The
            ' MANEJAVENC query below reads that Tag.
            TextBox3.Tag = detConci.Rows(fila - 1).Item("CODPRODUCTO")
            TextBox3.Text = detConci.Rows(fila - 1).Item("CODIGOBARRA")
            TextBox4.Text = detConci.Rows(fila - 1).Item("DESPRODUCTO") 'recibe la descripcion

            CargarStockActual()
            CargarVenta()
            CargarSaldo()


            ' The expiry grid is emptied first, so a product with MANEJAVENC other than 1 shows
            ' nothing. A value of 1 binds the grid through AsignarDataBindsVencimiento.
            dgVencimientos.TableStyles.Clear()
            dgVencimientos.DataSource = Nothing
            manejavenc = funcion.ExecuteScalar("SELECT MANEJAVENC FROM PRODUCTOS WHERE CODPRODUCTO = " & TextBox3.Tag & "")
            If manejavenc = 1 Then
                AsignarDataBindsVencimiento()
            Else
                dgVencimientos.TableStyles.Clear()
                dgVencimientos.DataSource = Nothing
            End If

            ' TxtMoneda4 to TxtMoneda15 receive SUC1 to SUC10, SUC31 and SUC32 in grid order, and
            ' TxtMoneda16 receives TOTAL. SUC34 and SUC13 are not copied into any box.
            TxtMoneda4.Text = detConci.Rows(fila - 1).Item("SUC1")
            TxtMoneda5.Text = detConci.Rows(fila - 1).Item("SUC2")
            TxtMoneda6.Text = detConci.Rows(fila - 1).Item("SUC3")
            TxtMoneda7.Text = detConci.Rows(fila - 1).Item("SUC4")
            TxtMoneda8.Text = detConci.Rows(fila - 1).Item("SUC5")
            TxtMoneda9.Text = detConci.Rows(fila - 1).Item("SUC6")
            TxtMoneda10.Text = detConci.Rows(fila - 1).Item("SUC7")
            TxtMoneda11.Text = detConci.Rows(fila - 1).Item("SUC8")
            TxtMoneda12.Text = detConci.Rows(fila - 1).Item("SUC9")
            TxtMoneda13.Text = detConci.Rows(fila - 1).Item("SUC10")
            TxtMoneda14.Text = detConci.Rows(fila - 1).Item("SUC31")
            TxtMoneda15.Text = detConci.Rows(fila - 1).Item("SUC32")
            TxtMoneda16.Text = detConci.Rows(fila - 1).Item("TOTAL")


            TxtMoneda4.TextoSQL(TxtMoneda4.Text)
            TxtMoneda5.TextoSQL(TxtMoneda5.Text)
            TxtMoneda6.TextoSQL(TxtMoneda6.Text)
            TxtMoneda7.TextoSQL(TxtMoneda7.Text)
            TxtMoneda8.TextoSQL(TxtMoneda8.Text)
            TxtMoneda9.TextoSQL(TxtMoneda9.Text)
            TxtMoneda10.TextoSQL(TxtMoneda10.Text)
            TxtMoneda11.TextoSQL(TxtMoneda11.Text)
            TxtMoneda12.TextoSQL(TxtMoneda12.Text)
            TxtMoneda13.TextoSQL(TxtMoneda13.Text)
            TxtMoneda14.TextoSQL(TxtMoneda14.Text)
            TxtMoneda15.TextoSQL(TxtMoneda15.Text)
            TxtMoneda16.TextoSQL(TxtMoneda16.Text)
            TxtMoneda4.Focus()
            ' EstadoDetalle is set to 2 and focus moves to the first branch box only when a
            ' product was found.
            EstadoDetalle = 2

        End If
    End Sub
    ''' <summary>
    ''' Runs the same scan as buscar_producto, but on NUMCHEQUE against TextBox5. The first
    ''' confirmation of a row adds its IMPORTE to acumulado and adds 1 to cant, so entering the same
    ''' number again does not count it twice.
    ''' </summary>
    Private Sub buscar_cheque()
        Dim encontrado As Integer = 0
        Dim filas As Integer
        Dim CelCabecera As String
        Dim fila As Integer
        Dim Celda As DataGridCell

        If detConci.Rows.Count > 0 Then
            For filas = 1 To detConci.Rows.Count
                CelCabecera = Funcion.Cadenas.AllTrim(detConci.Rows(filas - 1).Item("NUMCHEQUE"))
                If CelCabecera = TextBox5.Text Then
                    encontrado = 1
                    Exit For
                End If
            Next
        End If

        If encontrado = 0 Then
            MsgBox("Numero de Cheque Inexistente")
        Else
            fila = filas
            Celda = New DataGridCell(fila - 1, 1)
            dgDetalle.Select(fila - 1)
            dgDetalle.CurrentCell = Celda
            If detConci.Rows(fila - 1).Item("CONFIRMAR") <> True Then
                detConci.Rows(fila - 1).Item("CONFIRMAR") = True
                acumulado = acumulado + detConci.Rows(fila - 1).Item("IMPORTE")
                cant = cant + 1
            End If
        End If
        ' TextBox5 is cleared and refocused whether or not a row matched, ready for the next
        ' number.
        TextBox5.Text = ""
        TextBox5.Focus()

    End Sub

    ''' <summary>
    ''' Focus cycle: Down goes TextBox1, TextBox2, TextBox3, TextBox4, then back to TextBox1, and Up
    ''' reverses it.
    ''' </summary>
    Private Sub TextBox1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox1.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox4.Focus()
            Case Keys.Down
                TextBox2.Focus()
        End Select
    End Sub

    Private Sub TextBox2_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs)
        Select Case e.KeyCode
            Case Keys.Up
                TextBox1.Focus()
            Case Keys.Down
                TextBox3.Focus()
        End Select
    End Sub
    Private Sub TextBox3_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs)
        Select Case e.KeyCode
            Case Keys.Up
                TextBox2.Focus()
            Case Keys.Down
                TextBox4.Focus()
        End Select


    End Sub

    Private Sub TextBox4_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs)
        Select Case e.KeyCode
            Case Keys.Up
                TextBox3.Focus()
            Case Keys.Down
                TextBox1.Focus()
        End Select


    End Sub

#End Region
#Region " Rutinas para la validacion de los Datos de Salida "
    ''' <summary>
    ''' Resolves the typed number to a CODESTADISTICO for this provider and type and stores it in
    ''' Tag, which ArmarCondicion later reads. The condition ends with the column NUMESTADISTICO,
    ''' and the typed text is passed alongside it.
    ''' </summary>
    Private Sub TextBox1_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox1.Validated
        If CheckBox1.Checked Then
            TextBox1.Tag = Validar_Tabla("CODESTADISTICO", "ESTADISTICO", "CODPROVEEDOR = " & TextBox6.Tag & " AND TIPOPROVEEDOR = 1 AND NUMESTADISTICO", TextBox1.Text, EmpCodigo)
        Else
            TextBox1.Tag = Validar_Tabla("CODESTADISTICO", "ESTADISTICO", "CODPROVEEDOR = " & TextBox6.Tag & " AND TIPOPROVEEDOR = 0 AND NUMESTADISTICO", TextBox1.Text, EmpCodigo)
        End If
    End Sub
    Private Sub TextBox2_Validated(ByVal sender As Object, ByVal e As System.EventArgs)
        If RTrim(TextBox2.Text) <> "" Then
            ' A positive result is treated as an existing number, so the box is cleared and
            ' refocused. Otherwise a new-code message is shown.
            If Validar_Tabla("CODESTADISTICO", "ESTADISTICO", "CODESTADISTICO = " & TextBox1.Tag & " AND NUMESTADISTICO", TextBox2.Text, EmpCodigo) > 0 Then
                Mensaje("Número de comprobante ya existe")
                TextBox2.Text = ""
                TextBox2.Focus()
            Else
                Call Mensaje("Codigo Nuevo")
            End If
        End If
    End Sub
    ''' <summary>
    ''' An empty box in "Procesar" mode defaults to today's date. The grid is then rebuilt by
    ''' ArmarCondicion in "&amp;Grabar" mode, or by ArmarCondicionModificar in any other mode.
    ''' </summary>
    Private Sub TextBox3_Validated(ByVal sender As Object, ByVal e As System.EventArgs)
        If RTrim(TextBox3.Text) = "" And cmdGrabar.Text = "Procesar" Then
            TextBox3.Text = funFecha()
        End If
        If cmdGrabar.Text = "&Grabar" Then
            Call ArmarCondicion()
        Else
            Call ArmarCondicionModificar()
        End If
    End Sub
    Private Sub TextBox4_Validated(ByVal sender As Object, ByVal e As System.EventArgs)
        ' An empty box defaults to today's date.
        If RTrim(TextBox4.Text) = "" Then TextBox4.Text = funFecha()
    End Sub


#End Region

    Private Sub cmdCancelar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCancelar.Click
        Limpiar()
        HabilitarBotones()
    End Sub

    ''' <summary>
    ''' Returns today's date as zero-padded dd/MM/yyyy, always 10 characters. The slash logic in
    ''' TextBox4_KeyPress relies on the slashes sitting after the 2nd and 5th characters.
    ''' </summary>
    Private Function funFecha() As String
        Dim sFecha As String

        sFecha = Format(Now, "dd")
        sFecha = sFecha & "/" & Format(Now, "MM")
        sFecha = sFecha & "/" & Format(Now, "yyyy")
        Return CStr(sFecha)
    End Function

    ''' <summary>
    ''' condicionCCR joins PRODUCTOS as P to the ED rows and filters by the record key in
    ''' TextBox1.Tag. For example, a Tag of 7 gives "... WHERE CODESTADISTICO = 7 ". The grid is
    ''' then rebound, and the detail entry boxes are cleared afterwards.
    ''' </summary>
    Private Sub ArmarCondicion()
        condicionCCR = ""
        condicionCCR = "INNER JOIN PRODUCTOS P ON P.CODPRODUCTO = ED.CODPRODUCTO WHERE CODESTADISTICO = " & TextBox1.Tag & " "
        AsignarDataBindsGrilla()
        LimpiarDetalle()
    End Sub
    ''' <summary>
    ''' condicionMod is emptied before AsignarDataBindsGrillaModificar rebinds the grid.
    ''' </summary>
    Private Sub ArmarCondicionModificar()
        condicionMod = ""
        AsignarDataBindsGrillaModificar()
    End Sub
End Class
End Namespace

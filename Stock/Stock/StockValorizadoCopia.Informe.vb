' Builds SQL filter fragments from the form's from/to range boxes, picks one of several stock
' valuation report layouts and fills it through the `informe` data methods, then shows it
' maximized in a viewer form. `infRangoProductoPorSucursal` reads the `condicion` and
' `condicionSucursal` fields that `ArmarCondicion` fills, so `ArmarCondicion` has to run first for
' the current filters to apply; `orden` is set inside the report method itself. Two loaders fill
' the stock-sign combo and a client-type combo; the client-type selection is passed only to the
' `2Copia` data calls. Key handlers on the "branch belongs" boxes move focus, swallow disallowed
' characters and open a branch lookup when `*` is typed.
Namespace Stock
Partial Public Class StockValorizadoCopia
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Rebuilds both filter strings from scratch on each call, so earlier filters never carry over.
    ''' Every clause starts with "AND ", which lets the caller append the string to a WHERE clause
    ''' that already holds a condition. An empty pair adds nothing. For each pair, the three If
    ''' blocks are mutually exclusive.
    ''' </summary>
    Private Sub ArmarCondicion()
        'Condicion para los articulos
        condicion = ""
        ' The branch range goes into its own string and reaches the data methods as a separate
        ' argument from `condicion`.
        condicionSucursal = ""

        'Rango de Codigo de Barra
        If TextBox1.Text.Length <> 0 And TextBox2.Text.Length <> 0 Then
            ' Both bounds given gives an inclusive range. Quotes are doubled so a typed apostrophe
            ' stays inside the literal; for example, a From box holding A'B becomes 'A''B'.
            condicion &= "AND P.CODIGOBARRA >= '" & TextBox1.Text.Replace("'", "''") & "' AND P.CODIGOBARRA <= '" & TextBox2.Text.Replace("'", "''") & "' "
        End If
        ' Only the lower bound is typed, so the range is open-ended upward.
        If TextBox1.Text.Length <> 0 And TextBox2.Text.Length = 0 Then
            condicion &= "AND P.CODIGOBARRA >= '" & TextBox1.Text.Replace("'", "''") & "'"
        End If
        ' Only the upper bound is typed, so everything up to and including it is kept.
        If TextBox1.Text.Length = 0 And TextBox2.Text.Length <> 0 Then
            condicion &= "AND P.CODIGOBARRA <= '" & TextBox2.Text.Replace("'", "''") & "' "
        End If

        'Rango de codigo de Familia
        If TextBox3.Text.Length <> 0 And TextBox4.Text.Length <> 0 Then
            ' Family, line, rubro and unit-of-measure ranges follow the same three-case pattern as
            ' the barcode range, always as quoted literals.
            condicion &= "AND F.NUMFAMILIA >= '" & TextBox3.Text.Replace("'", "''") & "' AND F.NUMFAMILIA <= '" & TextBox4.Text.Replace("'", "''") & "' "
        End If
        If TextBox3.Text.Length <> 0 And TextBox4.Text.Length = 0 Then
            condicion &= "AND F.NUMFAMILIA >= '" & TextBox3.Text.Replace("'", "''") & "'"
        End If
        If TextBox3.Text.Length = 0 And TextBox4.Text.Length <> 0 Then
            condicion &= "AND F.NUMFAMILIA <= '" & TextBox4.Text.Replace("'", "''") & "' "
        End If

        'Rango de codigo de Linea
        If TextBox5.Text.Length <> 0 And TextBox6.Text.Length <> 0 Then
            condicion &= "AND L.NUMLINEA >= '" & TextBox5.Text.Replace("'", "''") & "' AND L.NUMLINEA <= '" & TextBox6.Text.Replace("'", "''") & "' "
        End If
        If TextBox5.Text.Length <> 0 And TextBox6.Text.Length = 0 Then
            condicion &= "AND L.NUMLINEA >= '" & TextBox5.Text.Replace("'", "''") & "'"
        End If
        If TextBox5.Text.Length = 0 And TextBox6.Text.Length <> 0 Then
            condicion &= "AND L.NUMLINEA <= '" & TextBox6.Text.Replace("'", "''") & "' "
        End If

        'Rango de codigo de Rubro
        If TextBox7.Text.Length <> 0 And TextBox8.Text.Length <> 0 Then
            condicion &= "AND R.NUMRUBRO >= '" & TextBox7.Text.Replace("'", "''") & "' AND R.NUMRUBRO <= '" & TextBox8.Text.Replace("'", "''") & "' "
        End If
        If TextBox7.Text.Length <> 0 And TextBox8.Text.Length = 0 Then
            condicion &= "AND R.NUMRUBRO >= '" & TextBox7.Text.Replace("'", "''") & "'"
        End If
        If TextBox7.Text.Length = 0 And TextBox8.Text.Length <> 0 Then
            condicion &= "AND R.NUMRUBRO <= '" & TextBox8.Text.Replace("'", "''") & "' "
        End If

        'Rango de codigo de Unidad de Medida
        If TextBox11.Text.Length <> 0 And TextBox12.Text.Length <> 0 Then
            condicion &= "AND UM.NUMMEDIDA >= '" & TextBox11.Text.Replace("'", "''") & "' AND UM.NUMMEDIDA <= '" & TextBox12.Text.Replace("'", "''") & "' "
        End If
        If TextBox11.Text.Length <> 0 And TextBox12.Text.Length = 0 Then
            condicion &= "AND UM.NUMMEDIDA >= '" & TextBox11.Text.Replace("'", "''") & "'"
        End If
        If TextBox11.Text.Length = 0 And TextBox12.Text.Length <> 0 Then
            condicion &= "AND UM.NUMMEDIDA <= '" & TextBox12.Text.Replace("'", "''") & "' "
        End If

        'Rango de codigo de Cuenta contable
        If TxtConta1.Cuenta <> "" And TxtConta2.Cuenta <> "" Then
            ' Account bounds go through `LiteralCuenta`, so a numeric account is compared as a
            ' bare number and any other text as a quoted literal.
            condicion &= "AND PL.NUMPLANCUENTA >= " & LiteralCuenta(TxtConta1.Cuenta) & " AND PL.NUMPLANCUENTA <= " & LiteralCuenta(TxtConta2.Cuenta) & " "
        End If
        If TxtConta1.Cuenta <> "" And TxtConta2.Cuenta = "" Then
            condicion &= "AND PL.NUMPLANCUENTA >= " & LiteralCuenta(TxtConta1.Cuenta) & ""
        End If
        If TxtConta1.Cuenta = "" And TxtConta2.Cuenta <> "" Then
            condicion &= "AND PL.NUMPLANCUENTA <= " & LiteralCuenta(TxtConta2.Cuenta) & " "
        End If

        'Rango de codigo de Sucursal
        If TextBox9.Text.Length <> 0 And TextBox10.Text.Length <> 0 Then
            ' The branch bounds are appended to `condicionSucursal`, not to `condicion`.
            condicionSucursal &= "AND S.NUMSUCURSAL >= '" & TextBox9.Text.Replace("'", "''") & "' AND S.NUMSUCURSAL <= '" & TextBox10.Text.Replace("'", "''") & "' "
        End If
        If TextBox9.Text.Length <> 0 And TextBox10.Text.Length = 0 Then
            condicionSucursal &= "AND S.NUMSUCURSAL >= '" & TextBox9.Text.Replace("'", "''") & "'"
        End If
        If TextBox9.Text.Length = 0 And TextBox10.Text.Length <> 0 Then
            condicionSucursal &= "AND S.NUMSUCURSAL <= '" & TextBox10.Text.Replace("'", "''") & "' "
        End If

        '-----------------------------------------------SUCURSALES PERTENECE------------------------------------------------

        If tb_d_sucpertenece.Text.Length <> 0 And tb_h_sucpertenece.Text.Length <> 0 Then
            'Condicion para los articulos
            condicion = condicion & "AND P.SUCURSALPERTENECE >= " & tb_d_sucpertenece.Tag & " AND P.SUCURSALPERTENECE <= " & tb_h_sucpertenece.Tag & ""
        End If
        ' These clauses insert the `Tag` (the key stored by the `*` lookup in the KeyPress
        ' handler) unquoted. `Text` only decides which bounds are present.
        If tb_d_sucpertenece.Text.Length <> 0 And tb_h_sucpertenece.Text.Length = 0 Then
            'Condicion para los articulos
            condicion = condicion & "AND P.SUCURSALPERTENECE >= " & tb_d_sucpertenece.Tag & ""
        End If
        If tb_d_sucpertenece.Text.Length = 0 And tb_h_sucpertenece.Text.Length <> 0 Then
            'Condicion para los articulos
            condicion = condicion & "AND P.SUCURSALPERTENECE <= " & tb_h_sucpertenece.Tag & ""
        End If


    End Sub

    ''' <summary>
    ''' Turns an account code into a SQL literal. A value that parses as a decimal under the
    ''' invariant culture comes back unquoted, and anything else is quoted with its apostrophes
    ''' doubled. For example, " 1,100.50 " trims and parses to 1100.50 and returns 1100.50, while
    ''' 1.1.01 fails to parse and returns '1.1.01'.
    ''' </summary>
    Private Function LiteralCuenta(ByVal cuenta As String) As String
        Dim valor As Decimal
        ' `NumberStyles.Number` accepts a leading sign, thousands separators and a decimal point.
        ' Invariant culture makes "." the decimal mark whatever the machine's regional settings
        ' are.
        If Decimal.TryParse(cuenta.Trim(), System.Globalization.NumberStyles.Number, System.Globalization.CultureInfo.InvariantCulture, valor) Then
            Return valor.ToString(System.Globalization.CultureInfo.InvariantCulture)
        End If
        Return "'" & cuenta.Replace("'", "''") & "'"
    End Function

    ''' <summary>
    ''' Reads the option controls into small flags, picks a report class and data method from the
    ''' grouping radio button and the options checkbox, and opens the result in a new `VerInformes`
    ''' window.
    ''' </summary>
    Private Sub infRangoProductoPorSucursal()
        Dim Agrupamiento As Byte
        ' `Opciones` = 1 selects the "2" report layouts, which are fed with the client-type combo
        ' selection.
        Dim Opciones As Byte
        Dim AgrupamientoSucursal As Byte
        ' `ordenDescripcion` is not assigned in this method, so it is passed on as 0.
        Dim ordenDescripcion As Byte
        Dim tipoMedia As Byte
        Dim sucursalpertenece As String
        Dim sucursalpertenece2 As String

        If FlatCheckBox1.Checked = True Then
            AgrupamientoSucursal = 1
        Else
            AgrupamientoSucursal = 0
        End If

        If FlatCheckBox2.Checked = True Then
            Opciones = 1
        Else
            Opciones = 0
        End If

        'Indica si el orden es por descripcion
        If FlatRadioButton7.Checked = True Then
            ' The trailing space in the sort column name is kept as is, because `orden` is handed
            ' to the data methods unchanged.
            orden = "CODIGOBARRA "
        Else
            orden = "DESPRODUCTO "
        End If

        ' If neither average radio button is checked, `tipoMedia` keeps its Byte default of 0.
        If FlatRadioButton4.Checked = True Then
            'Indica si la media es: 0 Ultima media, 1 Media C.P.P y 2 Media F.I.F.O 
            tipoMedia = 0
        ElseIf FlatRadioButton5.Checked = True Then
            'Indica si la media es: 0 Ultima media, 1 Media C.P.P y 2 Media F.I.F.O 
            tipoMedia = 1
        End If

        ' Header text for the branch-belongs range, in the form "number - description". With empty
        ' boxes it is just " - ".
        sucursalpertenece = tb_d_sucpertenece.Text.Trim & " - " & lbl_d_sucpertenece.Text.Trim
        sucursalpertenece2 = tb_h_sucpertenece.Text.Trim & " - " & lbl_h_sucpertenece.Text.Trim

        Ver = New VerInformes
        ' The default layout. When no grouping radio button matches one of the branches below,
        ' this report is shown without any data source set.
        reporte = New Reportes.infRangoProductoPorSucursal

        ' The integer after `ordenDescripcion` tells the data method the grouping: 1 account, 2
        ' branch, 3 group, 4 supplier. `Opciones` = 1 routes to
        ' `InfStockValorizadoConOpciones2Copia`, which takes `FlatComboBox2.SelectedItem` as its
        ' last argument.
        If FlatRadioButton1.Checked = True And Opciones = 1 Then
            reporte = New Reportes.infStockValorizadoCuentaContable2
            reporte.SetDataSource(informe.InfStockValorizadoConOpciones2Copia(Fecha2.FechaCadena, Label18.Text, Label20.Text, Label6.Text, Label8.Text, Label10.Text, Label12.Text, Label14.Text, Label16.Text, Label2.Text, Label4.Text, Label22.Text.Trim, Label24.Text.Trim, Label26.Text, Label28.Text, Label21.Text, TxtMoneda1.Text, TextBox19.Tag, canDecimales, False, TxtMoneda1.Text, PRODUCTO1, PRODUCTO2, PRODUCTO3, condicion, condicionSucursal, orden, tipoMedia, True, AgrupamientoSucursal, ordenDescripcion, 1, FlatComboBox1.Text, sucursalpertenece, sucursalpertenece2, FlatComboBox2.SelectedItem))
        ElseIf FlatRadioButton1.Checked = True And Opciones = 0 Then
            ' With no options selected, the plain `InfStockValorizadoConOpciones` is called,
            ' without the client-type argument.
            reporte = New Reportes.infStockValorizadoCuentaContable
            reporte.SetDataSource(informe.InfStockValorizadoConOpciones(Fecha2.FechaCadena, Label18.Text, Label20.Text, Label6.Text, Label8.Text, Label10.Text, Label12.Text, Label14.Text, Label16.Text, Label2.Text, Label4.Text, Label22.Text.Trim, Label24.Text.Trim, Label26.Text, Label28.Text, Label21.Text, TxtMoneda1.Text, TextBox19.Tag, canDecimales, False, TxtMoneda1.Text, PRODUCTO1, PRODUCTO2, PRODUCTO3, condicion, condicionSucursal, orden, tipoMedia, True, AgrupamientoSucursal, ordenDescripcion, 1, FlatComboBox1.Text, sucursalpertenece, sucursalpertenece2))

        ElseIf FlatRadioButton2.Checked = True And Opciones = 1 Then
            reporte = New Reportes.infStockValorizadoSucursal2
            reporte.SetDataSource(informe.InfStockValorizadoConOpciones2Copia(Fecha2.FechaCadena, Label18.Text, Label20.Text, Label6.Text, Label8.Text, Label10.Text, Label12.Text, Label14.Text, Label16.Text, Label2.Text, Label4.Text, Label22.Text.Trim, Label24.Text.Trim, Label26.Text, Label28.Text, Label21.Text, TxtMoneda1.Text, TextBox19.Tag, canDecimales, False, TxtMoneda1.Text, PRODUCTO1, PRODUCTO2, PRODUCTO3, condicion, condicionSucursal, orden, tipoMedia, True, AgrupamientoSucursal, ordenDescripcion, 2, FlatComboBox1.Text, sucursalpertenece, sucursalpertenece2, FlatComboBox2.SelectedItem))
        ElseIf FlatRadioButton2.Checked = True And Opciones = 0 Then
            reporte = New Reportes.infStockValorizadoSucursal
            reporte.SetDataSource(informe.InfStockValorizadoConOpciones(Fecha2.FechaCadena, Label18.Text, Label20.Text, Label6.Text, Label8.Text, Label10.Text, Label12.Text, Label14.Text, Label16.Text, Label2.Text, Label4.Text, Label22.Text.Trim, Label24.Text.Trim, Label26.Text, Label28.Text, Label21.Text, TxtMoneda1.Text, TextBox19.Tag, canDecimales, False, TxtMoneda1.Text, PRODUCTO1, PRODUCTO2, PRODUCTO3, condicion, condicionSucursal, orden, tipoMedia, True, AgrupamientoSucursal, ordenDescripcion, 2, FlatComboBox1.Text, sucursalpertenece, sucursalpertenece2))

        ElseIf FlatRadioButton3.Checked = True And Opciones = 1 Then
            reporte = New Reportes.infStockValorizadoGrupo2
            reporte.SetDataSource(informe.InfStockValorizadoConOpciones2Copia(Fecha2.FechaCadena, Label18.Text, Label20.Text, Label6.Text, Label8.Text, Label10.Text, Label12.Text, Label14.Text, Label16.Text, Label2.Text, Label4.Text, Label22.Text.Trim, Label24.Text.Trim, Label26.Text, Label28.Text, Label21.Text, TxtMoneda1.Text, TextBox19.Tag, canDecimales, False, TxtMoneda1.Text, PRODUCTO1, PRODUCTO2, PRODUCTO3, condicion, condicionSucursal, orden, tipoMedia, True, AgrupamientoSucursal, ordenDescripcion, 3, FlatComboBox1.Text, sucursalpertenece, sucursalpertenece2, FlatComboBox2.SelectedItem))
        ElseIf FlatRadioButton3.Checked = True And Opciones = 0 Then
            reporte = New Reportes.infStockValorizadoGrupo
            reporte.SetDataSource(informe.InfStockValorizadoConOpciones(Fecha2.FechaCadena, Label18.Text, Label20.Text, Label6.Text, Label8.Text, Label10.Text, Label12.Text, Label14.Text, Label16.Text, Label2.Text, Label4.Text, Label22.Text.Trim, Label24.Text.Trim, Label26.Text, Label28.Text, Label21.Text, TxtMoneda1.Text, TextBox19.Tag, canDecimales, False, TxtMoneda1.Text, PRODUCTO1, PRODUCTO2, PRODUCTO3, condicion, condicionSucursal, orden, tipoMedia, True, AgrupamientoSucursal, ordenDescripcion, 3, FlatComboBox1.Text, sucursalpertenece, sucursalpertenece2))

        ElseIf FlatRadioButton8.Checked = True And Opciones = 0 Then
            ' The supplier grouping without options calls `InfStockValorizadoConOpciones2` and
            ' passes `Opciones` (0) where the `Copia` variant takes the client type.
            reporte = New Reportes.infStockValorizadoPorPorveedor
            reporte.SetDataSource(informe.InfStockValorizadoConOpciones2(Fecha2.FechaCadena, Label18.Text, Label20.Text, Label6.Text, Label8.Text, Label10.Text, Label12.Text, Label14.Text, Label16.Text, Label2.Text, Label4.Text, Label22.Text.Trim, Label24.Text.Trim, Label26.Text, Label28.Text, Label21.Text, TxtMoneda1.Text, TextBox19.Tag, canDecimales, False, TxtMoneda1.Text, PRODUCTO1, PRODUCTO2, PRODUCTO3, condicion, condicionSucursal, orden, tipoMedia, True, AgrupamientoSucursal, ordenDescripcion, 4, FlatComboBox1.Text, sucursalpertenece, sucursalpertenece2, Opciones))
        ElseIf FlatRadioButton8.Checked = True And Opciones = 1 Then
            reporte = New Reportes.infStockValorizadoPorPorveedor2
            reporte.SetDataSource(informe.InfStockValorizadoConOpciones2Copia(Fecha2.FechaCadena, Label18.Text, Label20.Text, Label6.Text, Label8.Text, Label10.Text, Label12.Text, Label14.Text, Label16.Text, Label2.Text, Label4.Text, Label22.Text.Trim, Label24.Text.Trim, Label26.Text, Label28.Text, Label21.Text, TxtMoneda1.Text, TextBox19.Tag, canDecimales, False, TxtMoneda1.Text, PRODUCTO1, PRODUCTO2, PRODUCTO3, condicion, condicionSucursal, orden, tipoMedia, True, AgrupamientoSucursal, ordenDescripcion, 4, FlatComboBox1.Text, sucursalpertenece, sucursalpertenece2, FlatComboBox2.SelectedItem))

        End If


        ' Hides the group tree and binds the chosen report before the viewer is shown.
        Ver.MyCrystalReportViewer1.DisplayGroupTree = False
        Ver.MyCrystalReportViewer1.ReportSource = reporte
        Ver.WindowState = FormWindowState.Maximized

        ' `Show` is non-modal, so this method returns while the report window stays open.
        Ver.Show()
    End Sub

    ''' <summary>
    ''' Fills the stock-sign filter. Its `Text` is passed verbatim to the data methods, so these
    ''' exact strings are what they receive.
    ''' </summary>
    Private Sub cargarcombobox()
        FlatComboBox1.Items.Clear()
        FlatComboBox1.Items.Add("TODOS")
        FlatComboBox1.Items.Add("POSITIVO")
        FlatComboBox1.Items.Add("NEGATIVO")
        FlatComboBox1.Items.Add("CERO")

    End Sub
    ''' <summary>
    ''' Fills the client-type combo with MAYORISTA first, followed by every `Descripcion` row that
    ''' `RetornaListaComboBox` returns for `TIPOCLIENTE`.
    ''' </summary>
    Private Sub cargarcombobox2()

        Dim row As System.Data.DataRow
        Dim dt As DataTable
        Dim campos As String
        Dim temp_clave As String


        FlatComboBox2.Items.Clear()
        ' Sorting is turned off so that MAYORISTA stays in the first position, ahead of the loaded
        ' rows.
        FlatComboBox2.Sorted = False

        temp_clave = "MAYORISTA"

        'elegir lo que quiera mostrar en el combo
        campos = "DESTIPOCLIENTE"


        FlatComboBox2.Items.Add(temp_clave)

        dt = funcion.RetornaListaComboBox(campos, "TIPOCLIENTE", "DESTIPOCLIENTE !", temp_clave, EmpCodigo)


        For Each row In dt.Rows

            ' `CStr` turns each `Descripcion` value into the item text.
            FlatComboBox2.Items.Add(CStr(row("Descripcion")))

        Next

        ' Index 0 is always valid, because MAYORISTA is added before the loop. So MAYORISTA is the
        ' default even when the table has no rows.
        FlatComboBox2.SelectedIndex = 0

    End Sub

    ''' <summary>
    ''' The `TextChanged` handlers in this group are empty and change nothing.
    ''' </summary>
    Private Sub TxtConta1_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtConta1.TextChanged

    End Sub

    Private Sub TextBox2_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox2.TextChanged

    End Sub

    Private Sub Fecha2_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Fecha2.TextChanged

    End Sub

    Private Sub tb_d_sucpertenece_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tb_d_sucpertenece.TextChanged

    End Sub

    ''' <summary>
    ''' Up and Down arrows move focus between the neighbouring filter boxes. Setting `Handled` stops
    ''' the key from also acting inside the text box.
    ''' </summary>
    Private Sub tb_d_sucpertenece_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles tb_d_sucpertenece.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox2.Focus()
                e.Handled = True
            Case Keys.Down
                tb_h_sucpertenece.Focus()
                e.Handled = True
        End Select
    End Sub

    Private Sub tb_h_sucpertenece_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tb_h_sucpertenece.TextChanged

    End Sub

    ''' <summary>
    ''' From the "to" box, Up goes back to the "from" box and Down moves on to the date field.
    ''' </summary>
    Private Sub tb_h_sucpertenece_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles tb_h_sucpertenece.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                tb_d_sucpertenece.Focus()
                e.Handled = True
            Case Keys.Down
                Fecha2.Focus()
                e.Handled = True
        End Select
    End Sub

    ''' <summary>
    ''' Filters the keys typed in the "from" branch-belongs box. A character not found in
    ''' `StringCadena` is turned into key 0 and swallowed. Enter moves focus to the "to" box. `*`
    ''' opens the branch search and is never typed into the box itself.
    ''' </summary>
    Private Sub tb_d_sucpertenece_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles tb_d_sucpertenece.KeyPress

        Dim Key As Short
        Dim valor As String = ""
        Key = Asc(e.KeyChar)

        ' `InStr` returns 0 when the character is absent. Enter and `*` have to be present in
        ' `StringCadena` for the branches below to run.
        If InStr(StringCadena, Chr(Key)) = 0 Then
            Key = 0
        Else

            ' Enter keeps its non-zero code, so the key press is not marked as handled.
            If Key = 13 Then
                tb_h_sucpertenece.Focus()
            End If

            If Key = 42 Then

                valor = "SUCURSAL"
                Buscar_Tabla(valor, "DESSUCURSAL", "CODSUCURSAL", "NUMSUCURSAL", "Buscar Sucursal", "", "", "", "", "", "", "", "", "", "", "", "")
                ' A result of "0" leaves the box as it was. Otherwise the key goes into `Tag`
                ' (used later by `ArmarCondicion`), the number into `Text` and the description
                ' into the label.
                If Campo_clave_tablas <> "0" Then
                    tb_d_sucpertenece.Tag = Campo_clave_tablas
                    tb_d_sucpertenece.Text = Campo_numero_tablas
                    lbl_d_sucpertenece.Text = Campo_descripcion_tablas
                End If
                ' Zeroing the key makes the check below swallow the `*` after the lookup.
                Key = 0
            End If
        End If

        ' Any key zeroed above is marked as handled so it never reaches the text box.
        If Key = 0 Then
            e.Handled = True
        End If
    End Sub


End Class


End Namespace

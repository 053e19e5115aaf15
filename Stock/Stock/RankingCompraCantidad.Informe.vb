' Builds the filter text for a report that ranks purchases by quantity and shows the report in a
' viewer. ArmarCondicion reads from/to pairs of text boxes and date controls and stores two SQL
' fragments in form fields. infRankingVenta passes those fragments, two sort directions and many
' label and control values to informe.infRankingCompraCantidad, then binds the result to a new
' report shown maximized. ArmarCondicion has to run first, because infRankingVenta only reads the
' fields. The other handlers keep the captions in step with the radio buttons and handle focus and
' lookups in the supplier range boxes.
Imports BD.ABD
Namespace Stock
Partial Public Class RankingCompraCantidad
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Filter for the purchase query. Each piece starts with AND so it can follow an existing WHERE
    ''' clause, and ArmarCondicion rebuilds it from scratch on every call.
    ''' </summary>
    Private condicionesVenta As String
    ''' <summary>
    ''' Supplier-only filter. Unlike condicionesVenta it starts with WHERE, and it stays empty when
    ''' neither supplier box has text.
    ''' </summary>
    Private condicionesProveedores As String

    ''' <summary>
    ''' Turns Nothing into an empty string and doubles every single quote, so a typed value ab'c
    ''' becomes ab''c and stays inside one quoted SQL literal.
    ''' </summary>
    Private Function SqlTexto(ByVal valor As String) As String
        Return If(valor, "").Replace("'", "''")
    End Function

    ''' <summary>
    ''' Each range is a pair of boxes. Both filled gives &gt;= and &lt;=, only the first gives
    ''' &gt;=, only the second gives &lt;=, and neither adds nothing. For example, TextBox1 = 3 with
    ''' TextBox2 empty appends AND S.NUMSUCURSAL &gt;= '3'.
    ''' </summary>
    Sub ArmarCondicion()
        ' Both fragments are cleared first so filters from an earlier run do not carry over.
        condicionesVenta = ""
        condicionesProveedores = ""
        If TextBox1.Text.Trim.Length <> 0 And TextBox2.Text.Trim.Length <> 0 Then condicionesVenta &= "AND S.NUMSUCURSAL >= '" & SqlTexto(TextBox1.Text.Trim) & "' AND S.NUMSUCURSAL <= '" & SqlTexto(TextBox2.Text.Trim) & "' "
        If TextBox1.Text.Trim.Length <> 0 And TextBox2.Text.Trim.Length = 0 Then condicionesVenta &= "AND S.NUMSUCURSAL >= '" & SqlTexto(TextBox1.Text.Trim) & "' "
        If TextBox1.Text.Trim.Length = 0 And TextBox2.Text.Trim.Length <> 0 Then condicionesVenta &= "AND S.NUMSUCURSAL <= '" & SqlTexto(TextBox2.Text.Trim) & "' "

        If TextBox3.Text.Trim.Length <> 0 And TextBox4.Text.Trim.Length <> 0 Then condicionesVenta &= "AND F.NUMFAMILIA >= '" & SqlTexto(TextBox3.Text.Trim) & "' AND F.NUMFAMILIA <= '" & SqlTexto(TextBox4.Text.Trim) & "' "
        If TextBox3.Text.Trim.Length <> 0 And TextBox4.Text.Trim.Length = 0 Then condicionesVenta &= "AND F.NUMFAMILIA >= '" & SqlTexto(TextBox3.Text.Trim) & "' "
        If TextBox3.Text.Trim.Length = 0 And TextBox4.Text.Trim.Length <> 0 Then condicionesVenta &= "AND F.NUMFAMILIA <= '" & SqlTexto(TextBox4.Text.Trim) & "' "

        If TextBox5.Text.Trim.Length <> 0 And TextBox6.Text.Trim.Length <> 0 Then condicionesVenta &= "AND L.NUMLINEA >= '" & SqlTexto(TextBox5.Text.Trim) & "' AND L.NUMLINEA <= '" & SqlTexto(TextBox6.Text.Trim) & "' "
        If TextBox5.Text.Trim.Length <> 0 And TextBox6.Text.Trim.Length = 0 Then condicionesVenta &= "AND L.NUMLINEA >= '" & SqlTexto(TextBox5.Text.Trim) & "' "
        If TextBox5.Text.Trim.Length = 0 And TextBox6.Text.Trim.Length <> 0 Then condicionesVenta &= "AND L.NUMLINEA <= '" & SqlTexto(TextBox6.Text.Trim) & "' "

        If TextBox7.Text.Trim.Length <> 0 And TextBox8.Text.Trim.Length <> 0 Then condicionesVenta &= "AND R.NUMRUBRO >= '" & SqlTexto(TextBox7.Text.Trim) & "' AND R.NUMRUBRO <= '" & SqlTexto(TextBox8.Text.Trim) & "' "
        If TextBox7.Text.Trim.Length <> 0 And TextBox8.Text.Trim.Length = 0 Then condicionesVenta &= "AND R.NUMRUBRO >= '" & SqlTexto(TextBox7.Text.Trim) & "' "
        If TextBox7.Text.Trim.Length = 0 And TextBox8.Text.Trim.Length <> 0 Then condicionesVenta &= "AND R.NUMRUBRO <= '" & SqlTexto(TextBox8.Text.Trim) & "' "

        ' The category, subcategory and brand ranges use the text as typed, without Trim, for both
        ' the emptiness test and the value, so a box holding only spaces still counts as filled.
        If TextBox14.Text.Length <> 0 And TextBox15.Text.Length <> 0 Then condicionesVenta &= "AND CT.NUMCATEGORIA >= '" & SqlTexto(TextBox14.Text) & "' AND CT.NUMCATEGORIA <= '" & SqlTexto(TextBox15.Text) & "' "
        If TextBox14.Text.Length <> 0 And TextBox15.Text.Length = 0 Then condicionesVenta &= "AND CT.NUMCATEGORIA >= '" & SqlTexto(TextBox14.Text) & "'"
        If TextBox14.Text.Length = 0 And TextBox15.Text.Length <> 0 Then condicionesVenta &= "AND CT.NUMCATEGORIA <= '" & SqlTexto(TextBox15.Text) & "' "

        If TextBox16.Text.Length <> 0 And TextBox17.Text.Length <> 0 Then condicionesVenta &= "AND SCT.NUMSUBCATEGORIA >= '" & SqlTexto(TextBox16.Text) & "' AND SCT.NUMSUBCATEGORIA <= '" & SqlTexto(TextBox17.Text) & "' "
        If TextBox16.Text.Length <> 0 And TextBox17.Text.Length = 0 Then condicionesVenta &= "AND SCT.NUMSUBCATEGORIA >= '" & SqlTexto(TextBox16.Text) & "'"
        If TextBox16.Text.Length = 0 And TextBox17.Text.Length <> 0 Then condicionesVenta &= "AND SCT.NUMSUBCATEGORIA <= '" & SqlTexto(TextBox17.Text) & "' "

        If TextBox18.Text.Length <> 0 And TextBox19.Text.Length <> 0 Then condicionesVenta &= "AND MC.NUMMARCA >= '" & SqlTexto(TextBox18.Text) & "' AND MC.NUMMARCA <= '" & SqlTexto(TextBox19.Text) & "' "
        If TextBox18.Text.Length <> 0 And TextBox19.Text.Length = 0 Then condicionesVenta &= "AND MC.NUMMARCA >= '" & SqlTexto(TextBox18.Text) & "'"
        If TextBox18.Text.Length = 0 And TextBox19.Text.Length <> 0 Then condicionesVenta &= "AND MC.NUMMARCA <= '" & SqlTexto(TextBox19.Text) & "' "

        If TextBox9.Text.Trim.Length <> 0 And TextBox10.Text.Trim.Length <> 0 Then condicionesVenta &= "AND P.CODIGOBARRA >= '" & SqlTexto(TextBox9.Text.Trim) & "' AND P.CODIGOBARRA <= '" & SqlTexto(TextBox10.Text.Trim) & "' "
        If TextBox9.Text.Trim.Length <> 0 And TextBox10.Text.Trim.Length = 0 Then condicionesVenta &= "AND P.CODIGOBARRA >= '" & SqlTexto(TextBox9.Text.Trim) & "' "
        If TextBox9.Text.Trim.Length = 0 And TextBox10.Text.Trim.Length <> 0 Then condicionesVenta &= "AND P.CODIGOBARRA <= '" & SqlTexto(TextBox10.Text.Trim) & "' "

        ' The start date is widened to 00:00:00 and the end date to 23:59:59, so both end days are
        ' included in full.
        If Fecha1.FechaCadena <> "" And Fecha2.FechaCadena <> "" Then condicionesVenta &= " AND V.FECHACOMPRA  >= CAST('" & SqlTexto(Fecha1.FechaCadena) & " 00:00:00 ' AS DATETIME)  AND  V.FECHACOMPRA <= CAST('" & SqlTexto(Fecha2.FechaCadena) & " 23:59:59' AS DATETIME) "
        If Fecha1.FechaCadena <> "" And Fecha2.FechaCadena = "" Then condicionesVenta &= " AND V.FECHACOMPRA>= CAST('" & SqlTexto(Fecha1.FechaCadena) & " 00:00:00 ' AS DATETIME) "
        If Fecha1.FechaCadena = "" And Fecha2.FechaCadena <> "" Then condicionesVenta &= "AND V.FECHACOMPRA <= CAST('" & SqlTexto(Fecha2.FechaCadena) & " 23:59:59 ' AS DATETIME) "

        If TextBox12.Text.Trim.Length <> 0 And TextBox13.Text.Trim.Length <> 0 Then condicionesVenta &= " AND U.NUMMEDIDA >= '" & SqlTexto(TextBox12.Text.Trim) & "'  AND U.NUMMEDIDA <= '" & SqlTexto(TextBox13.Text.Trim) & "' "
        If TextBox12.Text.Trim.Length <> 0 And TextBox13.Text.Trim.Length = 0 Then condicionesVenta &= "AND U.NUMMEDIDA >= '" & SqlTexto(TextBox12.Text.Trim) & "' "
        If TextBox12.Text.Trim.Length = 0 And TextBox13.Text.Trim.Length <> 0 Then condicionesVenta &= "AND U.NUMMEDIDA <= '" & SqlTexto(TextBox13.Text.Trim) & "' "

        'PROVEEDOR
        If TextBox21.Text.Length <> 0 And TextBox20.Text.Length <> 0 Then
            ' The supplier range goes into both fragments: with AND for the purchase query and
            ' with WHERE for the standalone supplier filter. Only one of the three branches can
            ' match, so WHERE appears at most once.
            condicionesVenta &= "AND PRO.NUMPROVEEDOR >= '" & SqlTexto(TextBox21.Text) & "' AND PRO.NUMPROVEEDOR <= '" & SqlTexto(TextBox20.Text) & "' "
            condicionesProveedores &= " WHERE PRO.NUMPROVEEDOR >= '" & SqlTexto(TextBox21.Text) & "' AND PRO.NUMPROVEEDOR <= '" & SqlTexto(TextBox20.Text) & "' "
        End If
        If TextBox21.Text.Length <> 0 And TextBox20.Text.Length = 0 Then
            condicionesVenta &= "AND PRO.NUMPROVEEDOR >= '" & SqlTexto(TextBox21.Text) & "'"
            condicionesProveedores &= " WHERE PRO.NUMPROVEEDOR >= '" & SqlTexto(TextBox21.Text) & "'"
        End If
        If TextBox21.Text.Length = 0 And TextBox20.Text.Length <> 0 Then
            condicionesVenta &= "AND PRO.NUMPROVEEDOR <= '" & SqlTexto(TextBox20.Text) & "' "
            condicionesProveedores &= " WHERE PRO.NUMPROVEEDOR <= '" & SqlTexto(TextBox20.Text) & "' "
        End If
    End Sub


    ''' <summary>
    ''' Builds the report from the current fields, so ArmarCondicion must run just before it.
    ''' Otherwise condicionesVenta and condicionesProveedores still hold whatever the last call
    ''' left.
    ''' </summary>
    Sub infRankingVenta()
        Ver = New VerInformes
        reporte = New Reportes.infRankingCompraCantidad
        Dim orden As String
        ' A checked FlatRadioButton1 sorts the ranking DESC, and any other state sorts ASC. This
        ' matches the caption set in FlatRadioButton_CheckedChanged.
        If FlatRadioButton1.Checked = True Then
            orden = "DESC"
        Else
            orden = "ASC"
        End If

        Dim ordenFinal As String
        ' Second sort direction, taken from FlatRadioButton4 and matching the más/menos costosos
        ' caption.
        If FlatRadioButton4.Checked = True Then
            ordenFinal = "DESC"
        Else
            ordenFinal = "ASC"
        End If

        ' Passes labels, dates, the TextBox11 Tag, the three NumericUpDown values, both sort
        ' directions and both filter fragments in the order the informe method expects. The data
        ' it returns becomes the report source.
        reporte.SetDataSource(informe.infRankingCompraCantidad(Label15.Text, Label16.Text, Label17.Text, Label18.Text, Label19.Text, Label20.Text, Label21.Text, Label22.Text, Label23.Text, Label24.Text,
                                              Fecha1.Text, Fecha2.Text, TextBox11.Tag, Label25.Text, canDecimales, TxtMoneda1.Text, NumericUpDown1.Value, orden, PRODUCTO1, PRODUCTO2, PRODUCTO3,
                                              Label42.Text, Label40.Text, Label38.Text, Label32.Text, Label35.Text, Label33.Text, condicionesVenta, NumericUpDown2.Value, NumericUpDown3.Value, ordenFinal, condicionesProveedores))


        ' A new VerInformes and a new report are created on every call. The group tree is hidden
        ' and the window maximized before it is shown.
        Ver.MyCrystalReportViewer1.DisplayGroupTree = False
        Ver.MyCrystalReportViewer1.ReportSource = reporte
        Ver.WindowState = FormWindowState.Maximized
        Ver.Show()
    End Sub

    ''' <summary>
    ''' Shared by both radio buttons, so the caption follows whichever one is checked. Only a
    ''' checked FlatRadioButton1 gives más comprados.
    ''' </summary>
    Private Sub FlatRadioButton_CheckedChanged(sender As Object, e As EventArgs) Handles FlatRadioButton1.CheckedChanged, FlatRadioButton2.CheckedChanged
        If FlatRadioButton1.Checked = True Then
            Label27.Text = "más comprados"
        Else
            Label27.Text = "menos comprados"
        End If
    End Sub

    Private Sub NumericUpDown1_ValueChanged(sender As Object, e As EventArgs) Handles NumericUpDown1.ValueChanged

    End Sub

    Private Sub NumericUpDown2_ValueChanged(sender As Object, e As EventArgs) Handles NumericUpDown2.ValueChanged

    End Sub

    ''' <summary>
    ''' Enter in the second spinner jumps to cmdMostrar, and other keys pass through unchanged.
    ''' </summary>
    Private Sub NumericUpDown2_KeyPress(sender As Object, e As KeyPressEventArgs) Handles NumericUpDown2.KeyPress
        Select Case CShort(Asc(e.KeyChar))
            Case Keys.Enter
                cmdMostrar.Focus()
        End Select
    End Sub

    Private Sub GroupBox2_Enter(sender As Object, e As EventArgs)

    End Sub

    Private Sub FlatRadioButton4_CheckedChanged(sender As Object, e As EventArgs) Handles FlatRadioButton4.CheckedChanged
        If FlatRadioButton4.Checked = True Then
            Label46.Text = "más costosos"
        Else
            Label46.Text = "menos costosos"
        End If
    End Sub

    Private Sub TextBox10_TextChanged(sender As Object, e As EventArgs) Handles TextBox10.TextChanged

    End Sub

    Private Sub TextBox11_TextChanged(sender As Object, e As EventArgs) Handles TextBox11.TextChanged

    End Sub

    Private Sub TextBox21_TextChanged(sender As Object, e As EventArgs) Handles TextBox21.TextChanged

    End Sub

    ''' <summary>
    ''' The Up and Down arrows walk the range fields in the order TextBox10, TextBox21, TextBox20,
    ''' TextBox11.
    ''' </summary>
    Private Sub TextBox21_KeyDown(sender As Object, e As KeyEventArgs) Handles TextBox21.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox10.Focus()
            Case Keys.Down
                TextBox20.Focus()
        End Select
    End Sub

    Private Sub TextBox21_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TextBox21.KeyPress
        ' Characters not in StringCadena are zeroed and later swallowed. Enter moves on to
        ' TextBox20, but only if StringCadena contains it.
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If InStr(StringCadena, Chr(KeyAscii)) = 0 Then KeyAscii = 0 Else If KeyAscii = Keys.Enter Then TextBox20.Focus()
        ' An asterisk (code 42) opens the supplier lookup instead of being typed. It only reaches
        ' this test if StringCadena contains it.
        If KeyAscii = 42 Then
            Buscar_Tabla("PROVEEDOR", "RTRIM(APELLIDO)+ ', '+ RTRIM(NOMBRE)", "CODPROVEEDOR", "NUMPROVEEDOR", "Buscar Proveedor", "", "", "", "NUMCEDULA", "Cédula", "RUC", "Ruc", "", "", "", "", "")
            ' A zero key means nothing was chosen, so the box and Label49 keep their values.
            ' Otherwise Tag gets the key, Text the supplier number and Label49 the name.
            If Campo_clave_tablas <> 0 Then
                TextBox21.Tag = Campo_clave_tablas
                TextBox21.Text = Campo_numero_tablas
                Label49.Text = Campo_descripcion_tablas
            End If
            KeyAscii = 0
        End If
        ' Setting Handled keeps the rejected or consumed character out of the box.
        If KeyAscii = 0 Then e.Handled = True
    End Sub

    Private Sub TextBox21_Validated(sender As Object, e As EventArgs) Handles TextBox21.Validated
        ' On leaving the box, descripcion_rango receives the box, Label49, the supplier table, the
        ' name expression and EmpCodigo, and its result is passed to Mensaje.
        Mensaje(funcion.descripcion_rango(TextBox21, Label49, "NUMPROVEEDOR", "PROVEEDOR", "RTRIM(APELLIDO)+ ', '+ RTRIM(NOMBRE)", EmpCodigo), Nothing)
    End Sub

    Private Sub TextBox20_TextChanged(sender As Object, e As EventArgs) Handles TextBox20.TextChanged

    End Sub

    ''' <summary>
    ''' Mirrors TextBox21: Up goes back to it and Down moves on to TextBox11.
    ''' </summary>
    Private Sub TextBox20_KeyDown(sender As Object, e As KeyEventArgs) Handles TextBox20.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox21.Focus()
            Case Keys.Down
                TextBox11.Focus()
        End Select
    End Sub

    ''' <summary>
    ''' Same filtering and asterisk lookup as TextBox21_KeyPress, except that Enter goes to
    ''' TextBox11 and the chosen supplier fills TextBox20 and Label48.
    ''' </summary>
    Private Sub TextBox20_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TextBox20.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If InStr(StringCadena, Chr(KeyAscii)) = 0 Then KeyAscii = 0 Else If KeyAscii = Keys.Enter Then TextBox11.Focus()
        If KeyAscii = 42 Then
            Buscar_Tabla("PROVEEDOR", "RTRIM(APELLIDO)+ ', '+ RTRIM(NOMBRE)", "CODPROVEEDOR", "NUMPROVEEDOR", "Buscar Proveedor", "", "", "", "NUMCEDULA", "Cédula", "RUC", "Ruc", "", "", "", "", "")
            If Campo_clave_tablas <> 0 Then
                TextBox20.Tag = Campo_clave_tablas
                TextBox20.Text = Campo_numero_tablas
                Label48.Text = Campo_descripcion_tablas
            End If
            KeyAscii = 0
        End If
        If KeyAscii = 0 Then e.Handled = True
    End Sub

    ''' <summary>
    ''' Same check as TextBox21_Validated, applied to the upper supplier bound and Label48.
    ''' </summary>
    Private Sub TextBox20_Validated(sender As Object, e As EventArgs) Handles TextBox20.Validated
        Mensaje(funcion.descripcion_rango(TextBox20, Label48, "NUMPROVEEDOR", "PROVEEDOR", "RTRIM(APELLIDO)+ ', '+ RTRIM(NOMBRE)", EmpCodigo), Nothing)
    End Sub
End Class
End Namespace

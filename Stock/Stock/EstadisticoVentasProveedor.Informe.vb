' Builds and shows a sales-statistics-by-supplier report from a set of from/to filter boxes on the
' form. Validaciones checks that each filled range is in order. ArmarCondicion turns every filled
' bound into an SQL fragment and stores it in the shared condicion field. infEstadisticoVentas
' passes that fragment, together with the label texts and option choices, to
' informe.infEstadisticoVentasProveedor and shows the result in a Crystal Reports viewer, so the
' condition must be built before the report runs. The two supplier boxes add Enter and arrow
' navigation, a '*' lookup, and existence checks that fill Label99 and Label101, which are also
' sent to the report.
Imports System.Data.SqlClient
Imports WinPopup
Namespace Stock
Partial Public Class EstadisticoVentasProveedor
    Inherits MetroFramework.Forms.MetroForm

    Private Sub TextBox12_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox12.Validated
        ' Passes the box, Label25 and the UNIDADMEDIDA table and column names, plus the company
        ' code, to the shared range-description helper, and shows whatever string it returns
        ' through Mensaje.
        Mensaje(Principal.funcion.descripcion_rango(TextBox12, Label25, "NUMMEDIDA", "UNIDADMEDIDA", "DESMEDIDA", Principal.EmpCodigo))
    End Sub
    ''' <summary>
    ''' Checks each pair of from/to bounds and stops at the first bad pair, moving focus there. A
    ''' range with only one bound set is never checked. Codes are compared as text, not as numbers,
    ''' the same way the quoted bounds in ArmarCondicion compare them, except barcodes in numeric
    ''' mode, which are compared as numbers. For example, "10" sorts before "9", so from 9 to 10 is
    ''' rejected unless numeric mode is ticked.
    ''' </summary>
    Function Validaciones() As Boolean
        If (TextBox9.Text.Length <> 0 And TextBox10.Text.Length <> 0) Then
            If ((TextBox10.Text < TextBox9.Text)) Then
                Mensaje("El Hasta no puede ser menor al desde. Favor Verifique....")
                TextBox9.Focus()
                Return False
            End If
        End If
        If (TextBox3.Text.Length <> 0 And TextBox4.Text.Length <> 0) Then
            If ((TextBox4.Text < TextBox3.Text)) Then
                Mensaje("El Hasta no puede ser menor al desde. Favor Verifique....")
                TextBox4.Focus()
                Return False
            End If
        End If
        If (TextBox5.Text.Length <> 0 And TextBox6.Text.Length <> 0) Then
            If ((TextBox6.Text < TextBox5.Text)) Then
                Mensaje("El Hasta no puede ser menor al desde. Favor Verifique....")
                TextBox6.Focus()
                Return False
            End If
        End If
        If (TextBox7.Text.Length <> 0 And TextBox8.Text.Length <> 0) Then
            If ((TextBox8.Text < TextBox7.Text)) Then
                Mensaje("El Hasta no puede ser menor al desde. Favor Verifique....")
                TextBox8.Focus()
                Return False
            End If
        End If
        If (TextBox13.Text.Length <> 0 And TextBox14.Text.Length <> 0) Then
            If ((TextBox14.Text < TextBox13.Text)) Then
                Mensaje("El Hasta no puede ser menor al desde. Favor Verifique....")
                TextBox14.Focus()
                Return False
            End If
        End If
        If (TextBox15.Text.Length <> 0 And TextBox16.Text.Length <> 0) Then
            If ((TextBox16.Text < TextBox15.Text)) Then
                Mensaje("El Hasta no puede ser menor al desde. Favor Verifique....")
                TextBox16.Focus()
                Return False
            End If
        End If
        If (TextBox17.Text.Length <> 0 And TextBox18.Text.Length <> 0) Then
            If ((TextBox18.Text < TextBox17.Text)) Then
                Mensaje("El Hasta no puede ser menor al desde. Favor Verifique....")
                TextBox18.Focus()
                Return False
            End If
        End If
        ' The text comparison is the default. Numeric comparison replaces it only when numeric
        ' mode is ticked and both trimmed values parse as Decimal, so "abc" against "5" still
        ' falls back to text order.
        If (TextBox1.Text.Length <> 0 And TextBox2.Text.Length <> 0) Then
            Dim desdeNum, hastaNum As Decimal
            Dim hastaMenor As Boolean = TextBox2.Text < TextBox1.Text
            If chkNumerico.Checked AndAlso Decimal.TryParse(TextBox1.Text.Trim(), desdeNum) AndAlso Decimal.TryParse(TextBox2.Text.Trim(), hastaNum) Then
                hastaMenor = hastaNum < desdeNum
            End If
            If (hastaMenor) Then
                Mensaje("El Hasta no puede ser menor al desde. Favor Verifique....")
                TextBox2.Focus()
                Return False
            End If
        End If
        ' Both dates must be set for this check. A date set on only one side is left unchecked.
        If (Fecha1.FechaCadena <> "" And Fecha2.FechaCadena <> "") Then
            If (Fecha2.FechaDate < Fecha1.FechaDate) Then
                Mensaje("La fecha debe ser mayor")
                Fecha2.Focus()
                Return False
            End If
        End If
        ' Only the calendar year is compared, so any pair of dates that crosses a year boundary is
        ' rejected. For example, December 31 to January 1 of the next year fails, while January 1
        ' to December 31 of the same year passes.
        If (Fecha1.FechaCadena <> "" And Fecha2.FechaCadena <> "") Then
            If (Fecha1.FechaDate.Year <> Fecha2.FechaDate.Year) Then
                Mensaje("El rango máximo entre fechas debe ser de un año")
                Fecha2.Focus()
                Return False
            End If
        End If
        If (TextBox11.Text.Length <> 0 And TextBox12.Text.Length <> 0) Then
            If ((TextBox12.Text < TextBox11.Text)) Then
                Mensaje("El Hasta no puede ser menor al desde. Favor Verifique....")
                TextBox12.Focus()
                Return False
            End If
        End If
        ' Supplier codes are trimmed here, as they are in ArmarCondicion, so a box holding only
        ' spaces counts as empty. The other pairs use the raw text.
        If (TextBox20.Text.Trim().Length <> 0 And TextBox21.Text.Trim().Length <> 0) Then
            If ((TextBox21.Text.Trim() < TextBox20.Text.Trim())) Then
                Mensaje("El Hasta no puede ser menor al desde. Favor Verifique....")
                TextBox21.Focus()
                Return False
            End If
        End If
        Return True
    End Function
    ''' <summary>
    ''' Doubles every single quote so the value can sit inside a quoted SQL literal; for example
    ''' 12'3 becomes 12''3. Nothing is returned unchanged.
    ''' </summary>
    Private Shared Function Comillas(ByVal valor As String) As String
        If valor Is Nothing Then Return valor
        Return valor.Replace("'", "''")
    End Function
    Private Sub ArmarCondicion()
        ' The field is rebuilt from scratch on every call, so filters cleared since the last run
        ' do not linger. Each clause begins with AND so the whole string can follow an existing
        ' condition.
        condicion = ""
        Dim campo = "P.CODIGOBARRA"
        ' Numeric mode restricts the report to products whose trimmed barcode is non-empty, at
        ' most 30 characters long and made only of digits. This filter is added even when both
        ' barcode boxes are empty.
        If chkNumerico.Checked Then
            Dim codigo = "LTRIM(RTRIM(P.CODIGOBARRA))"
            Dim esNumero = codigo & " <> '' AND " & codigo & " NOT LIKE '%[^0-9]%' AND LEN(" & codigo & ") <= 30"
            condicion &= " AND " & esNumero & " "
            ' The CASE wraps the cast so that it yields NULL rather than failing for a barcode
            ' that is not a plain number, whatever order SQL Server evaluates the predicates in.
            ' The bounds stay quoted, so the server converts them to the numeric type before
            ' comparing.
            campo = "CAST(CASE WHEN " & esNumero & " THEN " & codigo & " END AS NUMERIC(30,0))"
        End If

        ' A pair with both bounds filled adds a closed range, while a single bound adds only >= or
        ' <=. The same three-case pattern repeats for every filter below.
        If TextBox20.Text.Trim().Length <> 0 And TextBox21.Text.Trim().Length <> 0 Then
            condicion &= "AND PR.NUMPROVEEDOR >= '" & Comillas(TextBox20.Text.Trim()) & "' AND PR.NUMPROVEEDOR <= '" & Comillas(TextBox21.Text.Trim()) & "' "
        End If
        If TextBox20.Text.Trim().Length <> 0 And TextBox21.Text.Trim().Length = 0 Then
            condicion &= "AND PR.NUMPROVEEDOR >= '" & Comillas(TextBox20.Text.Trim()) & "' "
        End If
        If TextBox20.Text.Trim().Length = 0 And TextBox21.Text.Trim().Length <> 0 Then
            condicion &= "AND PR.NUMPROVEEDOR <= '" & Comillas(TextBox21.Text.Trim()) & "' "
        End If

        ' campo is either the raw barcode column or the numeric cast chosen above. With numeric
        ' mode on, bounds 9 and 10 match barcodes 9 and 10 as numbers, not as text.
        If TextBox1.Text.Trim().Length <> 0 And TextBox2.Text.Trim().Length <> 0 Then
            condicion &= "AND " & campo & " >= '" & Comillas(TextBox1.Text.Trim()) & "' AND " & campo & " <= '" & Comillas(TextBox2.Text.Trim()) & "' "
        End If
        If TextBox1.Text.Trim().Length <> 0 And TextBox2.Text.Trim().Length = 0 Then
            condicion &= "AND " & campo & " >= '" & Comillas(TextBox1.Text.Trim()) & "' "
        End If
        If TextBox1.Text.Trim().Length = 0 And TextBox2.Text.Trim().Length <> 0 Then
            condicion &= "AND " & campo & " <= '" & Comillas(TextBox2.Text.Trim()) & "' "
        End If
        ' Family, line, category, subcategory, brand, branch and unit bounds use the untrimmed box
        ' text, so leading or trailing spaces become part of the compared literal.
        If (TextBox3.Text.Length <> 0 And TextBox4.Text.Length <> 0) Then
            condicion &= "AND F.NUMFAMILIA >= '" & Comillas(TextBox3.Text) & "' AND F.NUMFAMILIA <= '" & Comillas(TextBox4.Text) & "' "
        End If
        If (TextBox3.Text.Length <> 0 And TextBox4.Text.Length = 0) Then
            condicion &= "AND F.NUMFAMILIA >= '" & Comillas(TextBox3.Text) & "'"
        End If
        If (TextBox3.Text.Length = 0 And TextBox4.Text.Length <> 0) Then
            condicion &= "AND F.NUMFAMILIA <= '" & Comillas(TextBox4.Text) & "' "
        End If
        If (TextBox5.Text.Length <> 0 And TextBox6.Text.Length <> 0) Then
            condicion &= "AND L.NUMLINEA >= '" & Comillas(TextBox5.Text) & "' AND L.NUMLINEA <= '" & Comillas(TextBox6.Text) & "' "
        End If
        If (TextBox5.Text.Length <> 0 And TextBox6.Text.Length = 0) Then
            condicion &= "AND L.NUMLINEA >= '" & Comillas(TextBox5.Text) & "'"
        End If
        If (TextBox5.Text.Length = 0 And TextBox6.Text.Length <> 0) Then
            condicion &= "AND L.NUMLINEA <= '" & Comillas(TextBox6.Text) & "' "
        End If
        If (TextBox7.Text.Length <> 0 And TextBox8.Text.Length <> 0) Then
            condicion &= "AND R.NUMRUBRO >= '" & Comillas(TextBox7.Text) & "' AND R.NUMRUBRO <= '" & Comillas(TextBox8.Text) & "' "
        End If
        If (TextBox7.Text.Length <> 0 And TextBox8.Text.Length = 0) Then
            condicion &= "AND R.NUMRUBRO >= '" & Comillas(TextBox7.Text) & "'"
        End If
        If (TextBox7.Text.Length = 0 And TextBox8.Text.Length <> 0) Then
            condicion &= "AND R.NUMRUBRO <= '" & Comillas(TextBox8.Text) & "' "
        End If
        If (TextBox13.Text.Length <> 0 And TextBox14.Text.Length <> 0) Then
            condicion &= "AND CT.NUMCATEGORIA >= '" & Comillas(TextBox13.Text) & "' AND CT.NUMCATEGORIA <= '" & Comillas(TextBox14.Text) & "' "
        End If
        If (TextBox13.Text.Length <> 0 And TextBox14.Text.Length = 0) Then
            condicion &= "AND CT.NUMCATEGORIA >= '" & Comillas(TextBox13.Text) & "'"
        End If
        If (TextBox13.Text.Length = 0 And TextBox14.Text.Length <> 0) Then
            condicion &= "AND CT.NUMCATEGORIA <= '" & Comillas(TextBox14.Text) & "' "
        End If
        If (TextBox15.Text.Length <> 0 And TextBox16.Text.Length <> 0) Then
            condicion &= "AND SCT.NUMSUBCATEGORIA >= '" & Comillas(TextBox15.Text) & "' AND SCT.NUMSUBCATEGORIA <= '" & Comillas(TextBox16.Text) & "' "
        End If
        If (TextBox15.Text.Length <> 0 And TextBox16.Text.Length = 0) Then
            condicion &= "AND SCT.NUMSUBCATEGORIA >= '" & Comillas(TextBox15.Text) & "'"
        End If
        If (TextBox15.Text.Length = 0 And TextBox16.Text.Length <> 0) Then
            condicion &= "AND SCT.NUMSUBCATEGORIA <= '" & Comillas(TextBox16.Text) & "' "
        End If
        If (TextBox17.Text.Length <> 0 And TextBox18.Text.Length <> 0) Then
            condicion &= "AND MC.NUMMARCA >= '" & Comillas(TextBox17.Text) & "' AND MC.NUMMARCA <= '" & Comillas(TextBox18.Text) & "' "
        End If
        If (TextBox17.Text.Length <> 0 And TextBox18.Text.Length = 0) Then
            condicion &= "AND MC.NUMMARCA >= '" & Comillas(TextBox17.Text) & "'"
        End If
        If (TextBox17.Text.Length = 0 And TextBox18.Text.Length <> 0) Then
            condicion &= "AND MC.NUMMARCA <= '" & Comillas(TextBox18.Text) & "' "
        End If
        If (TextBox9.Text.Length <> 0 And TextBox10.Text.Length <> 0) Then
            condicion &= "AND S.NUMSUCURSAL >= '" & Comillas(TextBox9.Text) & "' AND S.NUMSUCURSAL <= '" & Comillas(TextBox10.Text) & "' "
        End If
        If (TextBox9.Text.Length <> 0 And TextBox10.Text.Length = 0) Then
            condicion &= "AND S.NUMSUCURSAL >= '" & Comillas(TextBox9.Text) & "'"
        End If
        If (TextBox9.Text.Length = 0 And TextBox10.Text.Length <> 0) Then
            condicion &= "AND S.NUMSUCURSAL <= '" & Comillas(TextBox10.Text) & "' "
        End If
        ' The start day begins at 00:00:00 and the end day ends at 23:59:59, so sales on the last
        ' chosen day are included. The date strings come from the date controls and are not passed
        ' through Comillas.
        If (Fecha1.FechaCadena <> "" And Fecha2.FechaCadena <> "") Then
            condicion &= "AND V.FECHAVENTA  >= CAST('" & Fecha1.FechaCadena & " 00:00:00 ' AS DATETIME) AND V.FECHAVENTA <= CAST('" & Fecha2.FechaCadena & " 23:59:59 ' AS DATETIME) "
        End If
        If (Fecha1.FechaCadena <> "" And Fecha2.FechaCadena = "") Then
            condicion &= "AND V.FECHAVENTA >= CAST('" & Fecha1.FechaCadena & " 00:00:00 ' AS DATETIME) "
        End If
        If (Fecha1.FechaCadena = "" And Fecha2.FechaCadena <> "") Then
            condicion &= "AND V.FECHAVENTA <= CAST('" & Fecha2.FechaCadena & " 23:59:59 ' AS DATETIME) "
        End If
        If (TextBox11.Text.Length <> 0 And TextBox12.Text.Length <> 0) Then
            condicion &= "AND U.NUMMEDIDA >= '" & Comillas(TextBox11.Text) & "' AND U.NUMMEDIDA <= '" & Comillas(TextBox12.Text) & "' "
        End If
        If (TextBox11.Text.Length <> 0 And TextBox12.Text.Length = 0) Then
            condicion &= "AND U.NUMMEDIDA >= '" & Comillas(TextBox11.Text) & "'"
        End If
        If (TextBox11.Text.Length = 0 And TextBox12.Text.Length <> 0) Then
            condicion &= "AND U.NUMMEDIDA <= '" & Comillas(TextBox12.Text) & "' "
        End If
    End Sub

    Private Sub TextBox20_TextChanged(sender As Object, e As EventArgs) Handles TextBox20.TextChanged

    End Sub
    Private Sub infEstadisticoVentas()
        ' tipoResultado is never changed, so the report always receives 0 for it.
        Dim tipoResultado As Byte = 0
        Dim tipoOrden As Byte
        Dim tipoImporte As Byte

        ' The importe type is 0 when RadioButton3 is checked and 1 for any other selection.
        If RadioButton3.Checked Then
            tipoImporte = 0
        Else
            tipoImporte = 1
        End If
        Dim select1 = DirectCast(FlatComboBox1, ComboBox).SelectedItem
        ' "CODIGO" sorts by code (1) and "DESCRIPCION" by description (0). Any other or missing
        ' selection leaves tipoOrden at its Byte default of 0, which is the same as description
        ' order.
        Select Case select1
            Case "CODIGO"
                tipoOrden = 1
            Case "DESCRIPCION"
                tipoOrden = 0

        End Select

        ' Ver and reporte are form fields that are replaced on each call, so every run opens a new
        ' viewer window.
        Ver = New VerInformes
        reporte = New Reportes.infEstadisticoVentasProveedor

        ' Me.condicion is used as it stands, so ArmarCondicion must have run for the current
        ' filters. The Label texts are passed as shown on screen, including the supplier names in
        ' Label99 and Label101.
        reporte.SetDataSource(informe.infEstadisticoVentasProveedor(Label18.Text, Label20.Text, PRODUCTO1, Label6.Text, Label8.Text, PRODUCTO2, Label10.Text, Label12.Text, PRODUCTO3, Label14.Text, Label16.Text, Label2.Text, Label4.Text, Label28.Text, Label26.Text, Label31.Text, Label29.Text, Label35.Text, Label33.Text, Fecha1.FechaCadena, Fecha2.FechaCadena, Label21.Text, TxtMoneda1.Text, CInt(CANDECIMALESCANTIDAD), Me.condicion, tipoResultado, tipoOrden, tipoImporte, Label99.Text, Label101.Text))

        ' Hides the viewer's group tree before assigning the report and showing the window
        ' maximized.
        Ver.MyCrystalReportViewer1.DisplayGroupTree = False
        Ver.MyCrystalReportViewer1.ReportSource = reporte
        Ver.WindowState = FormWindowState.Maximized
        Ver.Show()
    End Sub

    Private Sub TextBox21_TextChanged(sender As Object, e As EventArgs) Handles TextBox21.TextChanged

    End Sub
    Private Sub TextBox20_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox20.KeyPress
        ' Enter (13) moves to the upper supplier bound, and '*' (42) opens the supplier lookup.
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        Select Case KeyAscii
            Case 13
                TextBox21.Focus()
        End Select
        If KeyAscii = 42 Then
            Buscar_Tabla("PROVEEDOR", "RTRIM(APELLIDO)+ ' '+ RTRIM(NOMBRE)", "CODPROVEEDOR", "NUMPROVEEDOR", "Buscar Proveedor", "", "", "", "RUC", "Ruc", "", "", "", "", "", "", "")
            ' The lookup leaves its result in Campo_clave_tablas. Zero means nothing was chosen,
            ' so the code, tag and name are cleared. Otherwise the supplier number and name are
            ' read back by that key for the current company.
            If Campo_clave_tablas = 0 Then
                TextBox20.Tag = 0
                TextBox20.Text = ""
                Label99.Text = ""
            Else
                TextBox20.Tag = Campo_clave_tablas
                TextBox20.Text = funcion.Descripcion_Tabla("NUMPROVEEDOR", "PROVEEDOR", "CODPROVEEDOR", Campo_clave_tablas, EmpCodigo)
                Label99.Text = funcion.Descripcion_Tabla("RTRIM(NOMBRE)+'  '+RTRIM(APELLIDO)", "PROVEEDOR", "CODPROVEEDOR", Campo_clave_tablas, EmpCodigo)
            End If
            ' Setting KeyAscii to 0 marks the event handled, which keeps the '*' from being typed
            ' into the box. Enter is not suppressed.
            KeyAscii = 0
        End If
        If KeyAscii = 0 Then e.Handled = True
    End Sub
    Private Sub TextBox12_TextChanged(sender As Object, e As EventArgs) Handles TextBox12.TextChanged

    End Sub
    Private Sub TextBox21_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox21.KeyPress
        ' Same lookup as the lower bound, but it fills TextBox21 and Label101, and Enter jumps to
        ' cmdMostrar.
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        Select Case KeyAscii
            Case 13
                cmdMostrar.Focus()
        End Select
        If KeyAscii = 42 Then
            Buscar_Tabla("PROVEEDOR", "RTRIM(APELLIDO)+ ' '+ RTRIM(NOMBRE)", "CODPROVEEDOR", "NUMPROVEEDOR", "Buscar Proveedor", "", "", "", "RUC", "Ruc", "", "", "", "", "", "", "")
            If Campo_clave_tablas = 0 Then
                TextBox21.Tag = 0
                TextBox21.Text = ""
                Label101.Text = ""
            Else
                TextBox21.Tag = Campo_clave_tablas
                TextBox21.Text = funcion.Descripcion_Tabla("NUMPROVEEDOR", "PROVEEDOR", "CODPROVEEDOR", Campo_clave_tablas, EmpCodigo)
                Label101.Text = funcion.Descripcion_Tabla("RTRIM(NOMBRE)+'  '+RTRIM(APELLIDO)", "PROVEEDOR", "CODPROVEEDOR", Campo_clave_tablas, EmpCodigo)
            End If
            KeyAscii = 0
        End If
        If KeyAscii = 0 Then e.Handled = True
    End Sub

    Private Sub TextBox20_KeyDown(sender As Object, e As KeyEventArgs) Handles TextBox20.KeyDown
        ' The arrow keys move along the field chain TextBox12, TextBox20, TextBox21, TextBox9, and
        ' marking the key handled stops the box from acting on it further.
        Select Case e.KeyCode
            Case Keys.Up
                TextBox12.Focus()
                e.Handled = True
            Case Keys.Down
                TextBox21.Focus()
                e.Handled = True
        End Select
    End Sub
    Private Sub TextBox21_KeyDown(sender As Object, e As KeyEventArgs) Handles TextBox21.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox20.Focus()
                e.Handled = True
            Case Keys.Down
                TextBox9.Focus()
                e.Handled = True
        End Select
    End Sub
    Private Sub TextBox20_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox20.Validated
        ' An unknown supplier code clears the name label and shows a message but leaves the typed
        ' code in place, so ArmarCondicion will still filter on it. A blank box just clears the
        ' label.
        If TextBox20.Text.Trim.Length > 0 Then
            If funcion.Validar_Tabla_cod_string("NUMPROVEEDOR", "PROVEEDOR", "NUMPROVEEDOR", TextBox20.Text, EmpCodigo) = False Then
                Label99.Text = ""
                Mensaje("Proveedor no esta definido")
            Else
                Label99.Text = funcion.Descripcion_Tabla("(RTRIM(NOMBRE)+' '+RTRIM(APELLIDO))", "PROVEEDOR", "NUMPROVEEDOR", TextBox20.Text, EmpCodigo)
            End If
        Else
            Label99.Text = ""
        End If
    End Sub
    Private Sub TextBox21_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox21.Validated
        ' Mirrors the lower-bound check for the upper supplier code, keeping Label101 in step with
        ' TextBox21.
        If TextBox21.Text.Trim.Length > 0 Then
            If funcion.Validar_Tabla_cod_string("NUMPROVEEDOR", "PROVEEDOR", "NUMPROVEEDOR", TextBox21.Text, EmpCodigo) = False Then
                Label101.Text = ""
                Mensaje("Proveedor no esta definido")
            Else
                Label101.Text = funcion.Descripcion_Tabla("(RTRIM(NOMBRE)+' '+RTRIM(APELLIDO))", "PROVEEDOR", "NUMPROVEEDOR", TextBox21.Text, EmpCodigo)
            End If
        Else
            Label101.Text = ""
        End If
    End Sub

End Class
End Namespace

' Builds a supplier purchase statistics report and shows it in a Crystal Reports viewer.
' ArmarCondicion turns the range text boxes and the two date pickers into a SQL filter fragment
' held in the shared condicion field. infEstadisticoCompras passes that fragment, the lookup
' labels and three option flags to informe.infEstadisticoComprasProveedor and displays the
' returned data. It uses whatever condicion currently holds, so ArmarCondicion must run first for
' the filter to match the current input. The key and validation handlers on the two supplier boxes
' drive keyboard navigation and the '*' lookup, and they fill Label98 and Label101, which the
' report also receives.
Namespace Stock
Partial Public Class EstadisticoComprasProveedor
    Inherits MetroFramework.Forms.MetroForm

    ''' <summary>
    ''' Doubles each single quote so the value stays inside a quoted SQL literal, for example
    ''' O'Brien becomes O''Brien. Nothing becomes an empty string, so callers never concatenate a
    ''' null.
    ''' </summary>
    Private Function SqlTexto(valor As String) As String
        If valor Is Nothing Then Return ""
        Return valor.Replace("'", "''")
    End Function

    ''' <summary>
    ''' Clears condicion first so filters from an earlier run do not pile up. Every clause starts
    ''' with AND, so the fragment only works when appended after an existing WHERE condition. Each
    ''' From/To pair follows one pattern: both filled gives an inclusive range, only From gives
    ''' &gt;=, only To gives &lt;=, and neither adds nothing. All bounds are compared as quoted
    ''' text.
    ''' </summary>
    Private Sub ArmarCondicion()
        condicion = ""
        Dim CampoArt As String = "P.CODIGOBARRA"

        ' In numeric mode the article code is compared as a number, not as text. With text, '100'
        ' sorts before '99'; after the cast, 99 < 100. The same test is also added as a filter, so
        ' rows whose barcode is not numeric drop out of the result.
        If (chkNumerico.Checked = True) Then
            Dim codigo As String = "LTRIM(RTRIM(P.CODIGOBARRA))"
            ' A code qualifies only if it is non-empty after trimming, has no character outside
            ' 0-9, and is at most 30 characters long. The length limit matches NUMERIC(30,0), so a
            ' qualifying value always fits the cast.
            Dim esNumero As String = codigo & " <> '' AND " & codigo & " NOT LIKE '%[^0-9]%' AND LEN(" & codigo & ") <= 30"
            condicion = condicion & " AND " & esNumero & " "
            ' The CASE guard applies the cast only to qualifying codes. Other codes yield NULL
            ' instead of reaching the conversion.
            CampoArt = "CAST(CASE WHEN " & esNumero & " THEN " & codigo & " END AS NUMERIC(30,0))"
        End If
        ' The supplier and article bounds are trimmed before they are tested and quoted, so a box
        ' holding only spaces counts as empty.
        If TextBox11.Text.Trim.Length <> 0 And TextBox12.Text.Trim.Length <> 0 Then
            condicion = condicion & "AND PR.NUMPROVEEDOR >= '" & SqlTexto(TextBox11.Text.Trim) & "' AND PR.NUMPROVEEDOR <= '" & SqlTexto(TextBox12.Text.Trim) & "' "
        End If
        If TextBox11.Text.Trim.Length <> 0 And TextBox12.Text.Trim.Length = 0 Then
            condicion = condicion & "AND PR.NUMPROVEEDOR >= '" & SqlTexto(TextBox11.Text.Trim) & "' "
        End If
        If TextBox11.Text.Trim.Length = 0 And TextBox12.Text.Trim.Length <> 0 Then
            condicion = condicion & "AND PR.NUMPROVEEDOR <= '" & SqlTexto(TextBox12.Text.Trim) & "' "
        End If

        If TextBox1.Text.Trim.Length <> 0 And TextBox2.Text.Trim.Length <> 0 Then
            condicion = condicion & "AND " & CampoArt & " >= '" & SqlTexto(TextBox1.Text.Trim) & "' AND " & CampoArt & " <= '" & SqlTexto(TextBox2.Text.Trim) & "' "
        End If
        If TextBox1.Text.Trim.Length <> 0 And TextBox2.Text.Trim.Length = 0 Then
            condicion = condicion & "AND " & CampoArt & " >= '" & SqlTexto(TextBox1.Text.Trim) & "' "
        End If
        If TextBox1.Text.Trim.Length = 0 And TextBox2.Text.Trim.Length <> 0 Then
            condicion = condicion & "AND " & CampoArt & " <= '" & SqlTexto(TextBox2.Text.Trim) & "' "
        End If
        ' The family, line, rubro, category, subcategory, brand and branch boxes are tested and
        ' quoted without trimming. A box holding only spaces therefore adds a clause comparing
        ' against spaces.
        If TextBox3.Text.Length <> 0 And TextBox4.Text.Length <> 0 Then
            condicion = condicion & "AND F.NUMFAMILIA >= '" & SqlTexto(TextBox3.Text) & "' AND F.NUMFAMILIA <= '" & SqlTexto(TextBox4.Text) & "' "
        End If
        If TextBox3.Text.Length <> 0 And TextBox4.Text.Length = 0 Then
            condicion = condicion & "AND F.NUMFAMILIA >= '" & SqlTexto(TextBox3.Text) & "'"
        End If
        If TextBox3.Text.Length = 0 And TextBox4.Text.Length <> 0 Then
            condicion = condicion & "AND F.NUMFAMILIA <= '" & SqlTexto(TextBox4.Text) & "' "
        End If
        If TextBox5.Text.Length <> 0 And TextBox6.Text.Length <> 0 Then
            condicion = condicion & "AND L.NUMLINEA >= '" & SqlTexto(TextBox5.Text) & "' AND L.NUMLINEA <= '" & SqlTexto(TextBox6.Text) & "' "
        End If
        If TextBox5.Text.Length <> 0 And TextBox6.Text.Length = 0 Then
            condicion = condicion & "AND L.NUMLINEA >= '" & SqlTexto(TextBox5.Text) & "'"
        End If
        If TextBox5.Text.Length = 0 And TextBox6.Text.Length <> 0 Then
            condicion = condicion & "AND L.NUMLINEA <= '" & SqlTexto(TextBox6.Text) & "' "
        End If
        If TextBox7.Text.Length <> 0 And TextBox8.Text.Length <> 0 Then
            condicion = condicion & "AND R.NUMRUBRO >= '" & SqlTexto(TextBox7.Text) & "' AND R.NUMRUBRO <= '" & SqlTexto(TextBox8.Text) & "' "
        End If
        If TextBox7.Text.Length <> 0 And TextBox8.Text.Length = 0 Then
            condicion = condicion & "AND R.NUMRUBRO >= '" & SqlTexto(TextBox7.Text) & "'"
        End If
        If TextBox7.Text.Length = 0 And TextBox8.Text.Length <> 0 Then
            condicion = condicion & "AND R.NUMRUBRO <= '" & SqlTexto(TextBox8.Text) & "' "
        End If
        If TextBox13.Text.Length <> 0 And TextBox14.Text.Length <> 0 Then
            condicion = condicion & "AND CT.NUMCATEGORIA >= '" & SqlTexto(TextBox13.Text) & "' AND CT.NUMCATEGORIA <= '" & SqlTexto(TextBox14.Text) & "' "
        End If
        If TextBox13.Text.Length <> 0 And TextBox14.Text.Length = 0 Then
            condicion = condicion & "AND CT.NUMCATEGORIA >= '" & SqlTexto(TextBox13.Text) & "'"
        End If
        If TextBox13.Text.Length = 0 And TextBox14.Text.Length <> 0 Then
            condicion = condicion & "AND CT.NUMCATEGORIA <= '" & SqlTexto(TextBox14.Text) & "' "
        End If
        If TextBox15.Text.Length <> 0 And TextBox16.Text.Length <> 0 Then
            condicion = condicion & "AND SCT.NUMSUBCATEGORIA >= '" & SqlTexto(TextBox15.Text) & "' AND SCT.NUMSUBCATEGORIA <= '" & SqlTexto(TextBox16.Text) & "' "
        End If
        If TextBox15.Text.Length <> 0 And TextBox16.Text.Length = 0 Then
            condicion = condicion & "AND SCT.NUMSUBCATEGORIA >= '" & SqlTexto(TextBox15.Text) & "'"
        End If
        If TextBox15.Text.Length = 0 And TextBox16.Text.Length <> 0 Then
            condicion = condicion & "AND SCT.NUMSUBCATEGORIA <= '" & SqlTexto(TextBox16.Text) & "' "
        End If

        If TextBox17.Text.Length <> 0 And TextBox18.Text.Length <> 0 Then
            condicion = condicion & "AND MC.NUMMARCA >= '" & SqlTexto(TextBox17.Text) & "' AND MC.NUMMARCA <= '" & SqlTexto(TextBox18.Text) & "' "
        End If
        If TextBox17.Text.Length <> 0 And TextBox18.Text.Length = 0 Then
            condicion = condicion & "AND MC.NUMMARCA >= '" & SqlTexto(TextBox17.Text) & "'"
        End If
        If TextBox17.Text.Length = 0 And TextBox18.Text.Length <> 0 Then
            condicion = condicion & "AND MC.NUMMARCA <= '" & SqlTexto(TextBox18.Text) & "' "
        End If
        If TextBox9.Text.Length <> 0 And TextBox10.Text.Length <> 0 Then
            condicion = condicion & "AND S.NUMSUCURSAL >= '" & SqlTexto(TextBox9.Text) & "' AND S.NUMSUCURSAL <= '" & SqlTexto(TextBox10.Text) & "' "
        End If
        If TextBox9.Text.Length <> 0 And TextBox10.Text.Length = 0 Then
            condicion = condicion & "AND S.NUMSUCURSAL >= '" & SqlTexto(TextBox9.Text) & "'"
        End If
        If TextBox9.Text.Length = 0 And TextBox10.Text.Length <> 0 Then
            condicion = condicion & "AND S.NUMSUCURSAL <= '" & SqlTexto(TextBox10.Text) & "' "
        End If
        ' The start date covers its day from 00:00:00 and the end date up to 23:59:59. For
        ' example, the same date in both pickers selects every purchase on that day. An empty
        ' FechaCadena means that side has no bound. The date text is embedded as produced by the
        ' Fecha control.
        If Fecha1.FechaCadena <> "" And Fecha2.FechaCadena <> "" Then
            condicion = condicion & "AND C.FECHACOMPRA  >= CAST('" & Fecha1.FechaCadena & " 00:00:00 ' AS DATETIME) " &
                                    "AND C.FECHACOMPRA <= CAST('" & Fecha2.FechaCadena & " 23:59:59 ' AS DATETIME) "
        End If
        If Fecha1.FechaCadena <> "" And Fecha2.FechaCadena = "" Then
            condicion = condicion & "AND C.FECHACOMPRA >= CAST('" & Fecha1.FechaCadena & " 00:00:00 ' AS DATETIME) "
        End If
        If Fecha1.FechaCadena = "" And Fecha2.FechaCadena <> "" Then
            condicion = condicion & "AND C.FECHACOMPRA <= CAST('" & Fecha2.FechaCadena & " 23:59:59 ' AS DATETIME) "
        End If
    End Sub

    Private Sub TextBox2_TextChanged(sender As Object, e As EventArgs) Handles TextBox2.TextChanged

    End Sub

    Private Sub TextBox11_TextChanged(sender As Object, e As EventArgs) Handles TextBox11.TextChanged

    End Sub

    ''' <summary>
    ''' p is 1 when FlatCheckBox1 is checked, c is 0 when RadioButton1 is checked, and o is 0 when
    ''' RadioButton3 is checked. Each flag is otherwise the opposite value. The report builder
    ''' receives the flags as Byte values.
    ''' </summary>
    Private Sub infEstadisticoCompras()
        Dim p As Byte, c As Byte, o As Byte
        If FlatCheckBox1.Checked = True Then p = 1 Else p = 0
        If RadioButton1.Checked = True Then c = 0 Else c = 1
        If RadioButton3.Checked = True Then o = 0 Else o = 1
        Ver = New VerInformes
        reporte = New Reportes.infEstadisticoComprasProveedor
        ' The arguments are positional, so their order must match the parameter list of
        ' informe.infEstadisticoComprasProveedor. CInt rounds CANDECIMALESCANTIDAD to a whole
        ' number of decimals. Label98 and Label101 carry the supplier names filled by the handlers
        ' below.
        reporte.SetDataSource(informe.infEstadisticoComprasProveedor(
            Label18.Text,
            Label20.Text,
            PRODUCTO1,
            Label6.Text,
            Label8.Text,
            PRODUCTO2,
            Label10.Text,
            Label12.Text,
            PRODUCTO3,
            Label14.Text,
            Label16.Text,
            Label2.Text,
            Label4.Text,
            Label27.Text,
            Label25.Text,
            Label31.Text,
            Label29.Text,
            Label35.Text,
            Label33.Text,
            Fecha1.FechaCadena,
            Fecha2.FechaCadena,
            Label21.Text,
            TxtMoneda1.Text,
            CInt(CANDECIMALESCANTIDAD),
            condicion, p, c, o, Label98.Text,
            Label101.Text))
        ' Hides the viewer's group tree, binds the report and opens the viewer maximized. Show is
        ' non-modal, so this form stays usable while the report is open.
        Ver.MyCrystalReportViewer1.DisplayGroupTree = False
        Ver.MyCrystalReportViewer1.ReportSource = reporte
        Ver.WindowState = FormWindowState.Maximized
        Ver.Show()
    End Sub

    Private Sub TxtMoneda1_TextChanged(sender As Object, e As EventArgs) Handles TxtMoneda1.TextChanged

    End Sub

    ''' <summary>
    ''' Enter moves focus to the upper supplier box. '*' opens the supplier search, which shows last
    ''' name and first name with the RUC column. The chosen key is read back from
    ''' Campo_clave_tablas.
    ''' </summary>
    Private Sub TextBox11_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TextBox11.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If KeyAscii = 13 Then
            Me.TextBox12.Focus()
        End If
        If KeyAscii = 42 Then
            Buscar_Tabla("PROVEEDOR", "RTRIM(APELLIDO)+ ' '+ RTRIM(NOMBRE)", "CODPROVEEDOR", "NUMPROVEEDOR", "Buscar Proveedor", "", "", "", "RUC", "Ruc", "", "", "", "", "", "", "")
            ' A key of 0 is treated as no selection, which clears the box, its Tag and the name
            ' label.
            If CDbl(Campo_clave_tablas) = 0 Then
                TextBox11.Tag = 0
                TextBox11.Text = ""
                Label98.Text = ""
            Else
                ' The Tag keeps the internal CODPROVEEDOR key, the text gets the NUMPROVEEDOR that
                ' ArmarCondicion filters on, and Label98 gets the first name then the last name.
                TextBox11.Tag = Campo_clave_tablas
                TextBox11.Text = funcion.Descripcion_Tabla("NUMPROVEEDOR", "PROVEEDOR", "CODPROVEEDOR", Campo_clave_tablas, CStr(EmpCodigo))
                Label98.Text = funcion.Descripcion_Tabla("RTRIM(NOMBRE)+'  '+RTRIM(APELLIDO)", "PROVEEDOR", "CODPROVEEDOR", Campo_clave_tablas, CStr(EmpCodigo))
            End If
            ' Zeroing the key marks the event as handled, so the '*' is not typed into the box.
            ' Enter is not marked handled.
            KeyAscii = 0
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub RadioButton2_CheckedChanged(sender As Object, e As EventArgs) Handles RadioButton2.CheckedChanged

    End Sub

    Private Sub RadioButton1_CheckedChanged(sender As Object, e As EventArgs) Handles RadioButton1.CheckedChanged

    End Sub

    Private Sub TextBox12_TextChanged(sender As Object, e As EventArgs) Handles TextBox12.TextChanged

    End Sub

    Private Sub TxtMoneda1_MouseCaptureChanged(sender As Object, e As EventArgs) Handles TxtMoneda1.MouseCaptureChanged

    End Sub

    ''' <summary>
    ''' Mirrors the lower-bound handler for the upper supplier box. Enter moves to cmdMostrar, and
    ''' the lookup fills TextBox12 and Label101.
    ''' </summary>
    Private Sub TextBox12_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TextBox12.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If KeyAscii = 13 Then
            Me.cmdMostrar.Focus()
        End If
        If KeyAscii = 42 Then
            Buscar_Tabla("PROVEEDOR", "RTRIM(APELLIDO)+ ' '+ RTRIM(NOMBRE)", "CODPROVEEDOR", "NUMPROVEEDOR", "Buscar Proveedor", "", "", "", "RUC", "Ruc", "", "", "", "", "", "", "")
            If CDbl(Campo_clave_tablas) = 0 Then
                TextBox12.Tag = 0
                TextBox12.Text = ""
                Label101.Text = ""
            Else
                TextBox12.Tag = Campo_clave_tablas
                TextBox12.Text = funcion.Descripcion_Tabla("NUMPROVEEDOR", "PROVEEDOR", "CODPROVEEDOR", Campo_clave_tablas, CStr(EmpCodigo))
                Label101.Text = funcion.Descripcion_Tabla("RTRIM(NOMBRE)+'  '+RTRIM(APELLIDO)", "PROVEEDOR", "CODPROVEEDOR", Campo_clave_tablas, CStr(EmpCodigo))
            End If
            KeyAscii = 0
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Checks that the typed NUMPROVEEDOR exists for the current company (EmpCodigo). If it does
    ''' not, the name label is cleared and a message is shown, but the text stays, so ArmarCondicion
    ''' still filters on it. An empty box only clears the label.
    ''' </summary>
    Private Sub TextBox11_Validated(sender As Object, e As EventArgs) Handles TextBox11.Validated
        If TextBox11.Text.Trim.Length > 0 Then
            If funcion.Validar_Tabla_cod_string("NUMPROVEEDOR", "PROVEEDOR", "NUMPROVEEDOR", TextBox11.Text, CStr(EmpCodigo)) = False Then
                Label98.Text = ""
                Dim msg1 As String = "Proveedor no esta definido"
                Dim w As WinPopup.WinPopup = Nothing
                Mensaje(msg1, w)
            Else
                Label98.Text = funcion.Descripcion_Tabla("(RTRIM(NOMBRE)+' '+RTRIM(APELLIDO))", "PROVEEDOR", "NUMPROVEEDOR", TextBox11.Text, CStr(EmpCodigo))
            End If
        Else
            Label98.Text = ""
        End If
    End Sub

    ''' <summary>
    ''' Same check for the upper bound, writing the supplier name to Label101.
    ''' </summary>
    Private Sub TextBox12_Validated(sender As Object, e As EventArgs) Handles TextBox12.Validated
        If TextBox12.Text.Trim.Length > 0 Then
            If funcion.Validar_Tabla_cod_string("NUMPROVEEDOR", "PROVEEDOR", "NUMPROVEEDOR", TextBox12.Text, CStr(EmpCodigo)) = False Then
                Label101.Text = ""
                Dim msg1 As String = "Proveedor no esta definido"
                Dim w As WinPopup.WinPopup = Nothing
                Mensaje(msg1, w)
            Else
                Label101.Text = funcion.Descripcion_Tabla("(RTRIM(NOMBRE)+' '+RTRIM(APELLIDO))", "PROVEEDOR", "NUMPROVEEDOR", TextBox12.Text, CStr(EmpCodigo))
            End If
        Else
            Label101.Text = ""
        End If
    End Sub

    ''' <summary>
    ''' The arrow keys move focus through a fixed chain: TxtMoneda1, TextBox11, TextBox12, TextBox9.
    ''' Marking the key handled keeps the box from also processing the arrow itself.
    ''' </summary>
    Private Sub TextBox12_KeyDown(sender As Object, e As KeyEventArgs) Handles TextBox12.KeyDown
        Select Case e.KeyCode
            Case Is = Keys.Up
                TextBox11.Focus()
                e.Handled = True
            Case Is = Keys.Down
                TextBox9.Focus()
                e.Handled = True
        End Select
    End Sub

    Private Sub TextBox11_KeyDown(sender As Object, e As KeyEventArgs) Handles TextBox11.KeyDown
        Select Case e.KeyCode
            Case Is = Keys.Up
                Me.TxtMoneda1.Focus()
                e.Handled = True
            Case Is = Keys.Down
                TextBox12.Focus()
                e.Handled = True
        End Select
    End Sub
End Class
End Namespace

' Exports a valued stock listing to an Excel workbook, using the filters typed on this form. The
' export button validates first. ArmarCondicion then turns each from/to range into text fragments
' held in the form fields condicion and condicionSucursal. Exportar passes those fragments, the
' chosen order and the other options to informe, and CreaObjetoExcel writes the returned DataTable
' row by row into a new worksheet. infStockValorizado sends the same kind of options to a Crystal
' report viewer instead, while the remaining handlers fill the two combo boxes and drive keyboard
' navigation and the SUCURSAL search on the from/to boxes.
Imports System.Security.Cryptography
Imports System.Data
Imports LogicaNegocios
Imports System
Imports System.Data.SqlTypes
Imports System.Data.SqlClient
Imports System.Runtime.InteropServices
Imports Stock.BD
Imports Microsoft.Office.Interop

Namespace Stock
Partial Public Class StockValorizadoParaExportar
    Inherits System.Windows.Forms.Form

    Private Sub cmdExportar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdExportar.Click
        ' ArmarCondicion has to run before Exportar because Exportar reads the condicion and
        ' condicionSucursal fields that it rebuilds; when Validaciones returns False neither runs
        ' and nothing is exported.
        If Validaciones() Then
            ArmarCondicion()
            Exportar()
        End If
    End Sub

    Private Function Comillas(ByVal texto As String) As String
        ' Doubles every single quote so the text can sit inside a quoted SQL literal, e.g. 12'A
        ' becomes 12''A.
        Return Replace(texto, "'", "''")
    End Function

    Private Sub ArmarCondicion()
        ' Both fields are cleared first so an export does not keep fragments from the previous
        ' click. Each range below follows the same three cases: both ends filled gives >= and <=,
        ' only the first gives >=, only the second gives <=, and both empty adds nothing. For
        ' example TextBox1 = 100 with TextBox2 empty yields AND P.CODIGOBARRA >= '100'. Every
        ' fragment opens with AND so the pieces can be chained one after another.
        condicion = ""
        condicionSucursal = ""
        'CONDICION DEL CODIGO DE BARRA
        If TextBox1.Text.Length <> 0 And TextBox2.Text.Length <> 0 Then
            condicion = condicion & "AND P.CODIGOBARRA >= '" & Comillas(TextBox1.Text) & "' " & "AND P.CODIGOBARRA <= '" & Comillas(TextBox2.Text) & "' "
        End If
        If TextBox1.Text.Length <> 0 And TextBox2.Text.Length = 0 Then
            condicion = condicion & "AND P.CODIGOBARRA >= '" & Comillas(TextBox1.Text) & "'"
        End If
        If TextBox1.Text.Length = 0 And TextBox2.Text.Length <> 0 Then
            condicion = condicion & "AND P.CODIGOBARRA <= '" & Comillas(TextBox2.Text) & "' "
        End If
        'CONDICION DE LA FAMILIA
        If TextBox3.Text.Length <> 0 And TextBox4.Text.Length <> 0 Then
            condicion = condicion & "AND F.NUMFAMILIA >= '" & Comillas(TextBox3.Text) & "' " & "AND F.NUMFAMILIA <= '" & Comillas(TextBox4.Text) & "' "
        End If
        If TextBox3.Text.Length <> 0 And TextBox4.Text.Length = 0 Then
            condicion = condicion & "AND F.NUMFAMILIA >= '" & Comillas(TextBox3.Text) & "'"
        End If
        If TextBox3.Text.Length = 0 And TextBox4.Text.Length <> 0 Then
            condicion = condicion & "AND F.NUMFAMILIA <= '" & Comillas(TextBox4.Text) & "' "
        End If
        'CONDICION DE LA LINEA
        If TextBox5.Text.Length <> 0 And TextBox6.Text.Length <> 0 Then
            condicion = condicion & "AND L.NUMLINEA >= '" & Comillas(TextBox5.Text) & "' " & "AND L.NUMLINEA <= '" & Comillas(TextBox6.Text) & "' "
        End If
        If TextBox5.Text.Length <> 0 And TextBox6.Text.Length = 0 Then
            condicion = condicion & "AND L.NUMLINEA >= '" & Comillas(TextBox5.Text) & "'"
        End If
        If TextBox5.Text.Length = 0 And TextBox6.Text.Length <> 0 Then
            condicion = condicion & "AND L.NUMLINEA <= '" & Comillas(TextBox6.Text) & "' "
        End If
        'CONDICION DE LA RUBRO
        If TextBox7.Text.Length <> 0 And TextBox8.Text.Length <> 0 Then
            condicion = condicion & "AND R.NUMRUBRO >= '" & Comillas(TextBox7.Text) & "' " & "AND R.NUMRUBRO <= '" & Comillas(TextBox8.Text) & "' "
        End If
        If TextBox7.Text.Length <> 0 And TextBox8.Text.Length = 0 Then
            condicion = condicion & "AND R.NUMRUBRO >= '" & Comillas(TextBox7.Text) & "'"
        End If
        If TextBox7.Text.Length = 0 And TextBox8.Text.Length <> 0 Then
            condicion = condicion & "AND R.NUMRUBRO <= '" & Comillas(TextBox8.Text) & "' "
        End If
        'CONDICION DE LA UNIDAD DE MEDIDA
        If TextBox11.Text.Length <> 0 And TextBox12.Text.Length <> 0 Then
            condicion = condicion & "AND UM.NUMMEDIDA >= '" & Comillas(TextBox11.Text) & "' " & "AND UM.NUMMEDIDA <= '" & Comillas(TextBox12.Text) & "' "
        End If
        If TextBox11.Text.Length <> 0 And TextBox12.Text.Length = 0 Then
            condicion = condicion & "AND UM.NUMMEDIDA >= '" & Comillas(TextBox11.Text) & "'"
        End If
        If TextBox11.Text.Length = 0 And TextBox12.Text.Length <> 0 Then
            condicion = condicion & "AND UM.NUMMEDIDA <= '" & Comillas(TextBox12.Text) & "' "
        End If
        'CONDICION DE LA CUENTA CONTABLE
        If TxtConta1.Cuenta <> "" And TxtConta2.Cuenta <> "" Then
            ' Account numbers go in unquoted and without Comillas, so they are compared as numbers
            ' rather than text; emptiness is tested on the Cuenta property, not on a Text length.
            condicion = condicion & "AND PL.NUMPLANCUENTA >= " & TxtConta1.Cuenta & " AND PL.NUMPLANCUENTA <= " & TxtConta2.Cuenta & " "
        End If
        If TxtConta1.Cuenta <> "" And TxtConta2.Cuenta = "" Then
            condicion = condicion & "AND PL.NUMPLANCUENTA >= " & TxtConta1.Cuenta & ""
        End If
        If TxtConta1.Cuenta = "" And TxtConta2.Cuenta <> "" Then
            condicion = condicion & "AND PL.NUMPLANCUENTA <= " & TxtConta2.Cuenta & " "
        End If
        'CONDICION DE LA SUCURSAL
        If TextBox9.Text.Length <> 0 And TextBox10.Text.Length <> 0 Then
            ' SUCURSAL ranges go to condicionSucursal instead of condicion, so the query receives
            ' them as a separate argument.
            condicionSucursal = condicionSucursal & "AND S.NUMSUCURSAL >= '" & Comillas(TextBox9.Text) & "' " & "AND S.NUMSUCURSAL <= '" & Comillas(TextBox10.Text) & "' "
        End If
        If TextBox9.Text.Length <> 0 And TextBox10.Text.Length = 0 Then
            condicionSucursal = condicionSucursal & "AND S.NUMSUCURSAL >= '" & Comillas(TextBox9.Text) & "'"
        End If
        If TextBox9.Text.Length = 0 And TextBox10.Text.Length <> 0 Then
            condicionSucursal = condicionSucursal & "AND S.NUMSUCURSAL <= '" & Comillas(TextBox10.Text) & "' "
        End If
        ' Aquí agregamos la condición de sucursal de pertenencia
        If Me.tb_d_sucpertenece.Text.Length <> 0 And Me.tb_h_sucpertenece.Text.Length <> 0 Then
            ' The test looks at the visible Text, but the value inserted is Tag, unquoted, which
            ' is the key stored by the asterisk search in tb_d_sucpertenece_KeyPress.
            condicion = condicion & "AND P.SUCURSALPERTENECE >= " & Me.tb_d_sucpertenece.Tag & " AND P.SUCURSALPERTENECE <= " & Me.tb_h_sucpertenece.Tag & ""
        End If
        If Me.tb_d_sucpertenece.Text.Length <> 0 And Me.tb_h_sucpertenece.Text.Length = 0 Then
            condicion = condicion & "AND P.SUCURSALPERTENECE >= " & Me.tb_d_sucpertenece.Tag & ""
        End If
        If Me.tb_d_sucpertenece.Text.Length = 0 And Me.tb_h_sucpertenece.Text.Length <> 0 Then
            condicion = condicion & "AND P.SUCURSALPERTENECE <= " & Me.tb_h_sucpertenece.Tag & ""
        End If
    End Sub

    Private Sub Exportar()
        Dim Existencia As Byte
        Dim Costo As Byte
        Dim movimientostock As Byte
        Dim desde_sucp As String
        Dim hasta_sucp As String

        ' The checkbox becomes a 1/0 flag passed on as movimientostock.
        If FlatCheckBox1.Checked Then
            movimientostock = 1
        Else
            movimientostock = 0
        End If

        If FlatRadioButton7.Checked Then
            ' orden names the sort column, trailing space included, and is kept in a form field
            ' before being passed to the query.
            Me.orden = "CODIGOBARRA "
        Else
            Me.orden = "DESPRODUCTO "
        End If
        ' If neither radio button is checked, Existencia keeps the Byte default of 0, the same
        ' value FlatRadioButton4 gives.
        If FlatRadioButton4.Checked Then
            Existencia = 0
        ElseIf FlatRadioButton5.Checked Then
            Existencia = 1
        End If

        ' Builds captions of the form number - description; with both the box and its label empty
        ' the result is just " - ".
        desde_sucp = tb_d_sucpertenece.Text.Trim & " - " & lbl_d_sucpertenece.Text.Trim
        hasta_sucp = tb_h_sucpertenece.Text.Trim & " - " & lbl_h_sucpertenece.Text.Trim
        ' The query runs outside the Try, so an exception from informe is not caught here; only
        ' the Excel step below reports its errors in a message box. The positional arguments must
        ' line up one for one with the parameters of the called method.
        Dim ds As DataTable = informe.StockValorizadoParaExportar(Fecha2.FechaCadena, Label18.Text, Label20.Text, Label6.Text, Label8.Text, Label10.Text, Label12.Text, Label14.Text, Label16.Text, Label2.Text, Label4.Text, Label22.Text.Trim, Label24.Text.Trim, Label26.Text, Label28.Text, Label21.Text, TxtMoneda1.Text, TextBox19.Tag, canDecimales, False, CDec(TxtMoneda1.Text), PRODUCTO1, PRODUCTO2, PRODUCTO3, condicion, condicionSucursal, orden, Existencia, True, movimientostock, Costo, 3, FlatComboBox1.Text, desde_sucp, hasta_sucp, FlatComboBox2.SelectedItem)
        Try
            CreaObjetoExcel(ds)
        Catch ex As Exception
            MsgBox(ex.ToString)
        End Try

    End Sub

    Public Sub CreaObjetoExcel(ByVal dsEx As DataTable)
        Dim SaveFD As New SaveFileDialog
        Dim DirectorioSeleccionado As String = ""
        Dim objLibroTrabajo As Excel.Workbook
        Dim objHojaTrabajo As Excel.Worksheet

        ' If the dialog is cancelled the path stays empty, and the check below shows a message and
        ' leaves before Excel is started.
        If SaveFD.ShowDialog() = DialogResult.OK Then
            DirectorioSeleccionado = SaveFD.FileName
        End If

        If DirectorioSeleccionado Is Nothing Or DirectorioSeleccionado = "" Then
            Dim men As WinPopup.WinPopup = Nothing
            Principal.Mensaje("No ha Seleccionado directorio para exportar", men)
            Exit Sub
        End If

        Dim myExcelApp As Excel.Application
        ' Starts a new Excel instance through COM late binding; if Excel cannot be created the
        ' exception reaches the Try in Exportar.
        myExcelApp = CreateObject("Excel.Application")

        objLibroTrabajo = myExcelApp.Workbooks.Add
        objHojaTrabajo = objLibroTrabajo.Worksheets.Item(1)
        ProgressBar1.Minimum = 0
        ' The bar's range is the row count; with an empty table the loop below does not run and
        ' only the header row is saved.
        ProgressBar1.Maximum = dsEx.Rows.Count

        Dim i As Long = 0
        Dim l As Long = 0
        Dim z As Long = 0
        Dim R As Long = 0
        Dim Q As Long = 0

        ' ID is the sheet row being written; it starts at 3 and is incremented before each write,
        ' so data starts at row 4 and rows 2 and 3 stay blank.
        Dim ID As Long = 3


        ' Widths for the eleven columns A to K, matching the eleven headers written next.
        objHojaTrabajo.Columns("A:A").ColumnWidth = 20
        objHojaTrabajo.Columns("B:B").ColumnWidth = 20
        objHojaTrabajo.Columns("C:C").ColumnWidth = 45
        objHojaTrabajo.Columns("D:D").ColumnWidth = 12
        objHojaTrabajo.Columns("E:E").ColumnWidth = 17
        objHojaTrabajo.Columns("F:F").ColumnWidth = 28
        objHojaTrabajo.Columns("G:G").ColumnWidth = 20
        objHojaTrabajo.Columns("H:H").ColumnWidth = 20
        objHojaTrabajo.Columns("I:I").ColumnWidth = 20
        objHojaTrabajo.Columns("J:J").ColumnWidth = 20
        objHojaTrabajo.Columns("K:K").ColumnWidth = 20

        objHojaTrabajo.Cells(1, 1) = "SUCURSAL"
        objHojaTrabajo.Cells(1, 2) = "FAMILIA"
        objHojaTrabajo.Cells(1, 3) = "CODIGOBARRA"
        objHojaTrabajo.Cells(1, 4) = "CODIGOORIGINAL"
        objHojaTrabajo.Cells(1, 5) = "DESPRODUCTO"
        objHojaTrabajo.Cells(1, 6) = "UNIDAD"
        objHojaTrabajo.Cells(1, 7) = "ACTUAL"
        objHojaTrabajo.Cells(1, 8) = "RECALCULADA"
        objHojaTrabajo.Cells(1, 9) = "PRECIOVENTA"
        objHojaTrabajo.Cells(1, 10) = "COSTOPROMEDIO"
        objHojaTrabajo.Cells(1, 11) = "ULTIMOCOSTO"
        Dim Sucursal As String = ""

        ' For DataTable row l the sheet row is l + 4, e.g. the third row (l = 2) lands on sheet
        ' row 6.
        For l = 0 To (dsEx.Rows.Count() - 1)
            z = z + 1
            ID = ID + 1
            ' The leading apostrophe makes Excel store each value as text, so codes keep leading
            ' zeros and numbers are not reformatted.
            objHojaTrabajo.Cells(ID, 1) = "'" & dsEx.Rows(l)("SUCURSAL")
            objHojaTrabajo.Cells(ID, 2) = "'" & dsEx.Rows(l)("FAMILIA")
            objHojaTrabajo.Cells(ID, 3) = "'" & dsEx.Rows(l)("CODIGOBARRA")
            objHojaTrabajo.Cells(ID, 4) = "'" & dsEx.Rows(l)("CODIGOORIGINAL")
            objHojaTrabajo.Cells(ID, 5) = "'" & dsEx.Rows(l)("DESPRODUCTO")
            objHojaTrabajo.Cells(ID, 6) = "'" & dsEx.Rows(l)("UNIDAD")
            objHojaTrabajo.Cells(ID, 7) = "'" & dsEx.Rows(l)("ACTUAL")
            objHojaTrabajo.Cells(ID, 8) = "'" & dsEx.Rows(l)("RECALCULADA")
            objHojaTrabajo.Cells(ID, 9) = "'" & dsEx.Rows(l)("PRECIOVENTA")
            objHojaTrabajo.Cells(ID, 10) = "'" & dsEx.Rows(l)("COSTOPROMEDIO")
            ' The ULTIMOCOSTO header column is filled from the ULTIMOCOSTO2 column of the result.
            objHojaTrabajo.Cells(ID, 11) = "'" & dsEx.Rows(l)("ULTIMOCOSTO2")
            ' z counts rows written, so the bar shows how many rows were finished before the
            ' current one.
            ProgressBar1.Value = z - 1
        Next
        ' Excel is made visible before saving, so the user sees the workbook, which stays open
        ' after SaveAs writes it to the chosen path.
        objHojaTrabajo.Application.Visible = True
        objHojaTrabajo.SaveAs(DirectorioSeleccionado)
    End Sub

    ''' <summary>
    ''' Prepares the same flags, order and captions as Exportar, but feeds the result of
    ''' informe.InfStockValorizadoConOpcionesCopia to a Crystal report shown in a maximized
    ''' VerInformes window. It reads condicion and condicionSucursal as they stand, so
    ''' ArmarCondicion must have run first for the current filters.
    ''' </summary>
    Private Sub infStockValorizado()
        Dim Existencia As Byte
        Dim Costo As Byte
        Dim movimientostock As Byte
        Dim desde_sucp As String
        Dim hasta_sucp As String

        If FlatCheckBox1.Checked Then
            movimientostock = 1
        Else
            movimientostock = 0
        End If

        If FlatRadioButton7.Checked Then
            Me.orden = "CODIGOBARRA "
        Else
            Me.orden = "DESPRODUCTO "
        End If
        If FlatRadioButton4.Checked Then
            Existencia = 0
        ElseIf FlatRadioButton5.Checked Then
            Existencia = 1
        End If

        desde_sucp = tb_d_sucpertenece.Text.Trim & " - " & lbl_d_sucpertenece.Text.Trim
        hasta_sucp = tb_h_sucpertenece.Text.Trim & " - " & lbl_h_sucpertenece.Text.Trim

        Ver = New VerInformes
        reporte = New Reportes.infStockValorizadoParaExportar
        reporte.SetDataSource(informe.InfStockValorizadoConOpcionesCopia(Fecha2.FechaCadena, Label18.Text, Label20.Text, Label6.Text, Label8.Text, Label10.Text, Label12.Text, Label14.Text, Label16.Text, Label2.Text, Label4.Text, Label22.Text.Trim, Label24.Text.Trim, Label26.Text, Label28.Text, Label21.Text, TxtMoneda1.Text, TextBox19.Tag, canDecimales, False, CDec(TxtMoneda1.Text), PRODUCTO1, PRODUCTO2, PRODUCTO3, condicion, Me.condicionSucursal, orden, Existencia, True, movimientostock, Costo, 3, FlatComboBox1.Text, desde_sucp, hasta_sucp, FlatComboBox2.SelectedItem))
        ' The group tree panel is hidden before the report is assigned and the viewer is shown.
        Ver.MyCrystalReportViewer1.DisplayGroupTree = False
        Ver.MyCrystalReportViewer1.ReportSource = reporte
        Ver.WindowState = FormWindowState.Maximized
        Ver.Show()
    End Sub

    Private Sub cargarcombobox()
        ' The text of the selected entry, e.g. POSITIVO, is what Exportar passes to informe
        ' through FlatComboBox1.Text.
        FlatComboBox1.Items.Clear()
        FlatComboBox1.Items.Add("TODOS")
        FlatComboBox1.Items.Add("POSITIVO")
        FlatComboBox1.Items.Add("NEGATIVO")
        FlatComboBox1.Items.Add("CERO")
    End Sub
    Private Sub cargarcombobox2()
        FlatComboBox2.Items.Clear()
        ' Sorting is turned off so MAYORISTA stays first, ahead of the rows read below, and
        ' SelectedIndex 0 then selects it as the default; SelectedItem is what the export passes
        ' on.
        FlatComboBox2.Sorted = False
        FlatComboBox2.Items.Add("MAYORISTA")
        Dim dt As DataTable = funcion.RetornaListaComboBox("DESTIPOCLIENTE", "TIPOCLIENTE", "DESTIPOCLIENTE !", "MAYORISTA", EmpCodigo)
        Dim dRow As DataRow
        For Each dRow In dt.Rows
            ' Each row of the lookup must provide a Descripcion column; CStr throws on a DBNull
            ' value.
            FlatComboBox2.Items.Add(CStr(dRow("Descripcion")))
        Next

        FlatComboBox2.SelectedIndex = 0
    End Sub

    Private Sub TxtConta1_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtConta1.TextChanged

    End Sub

    Private Sub TextBox2_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox2.TextChanged

    End Sub

    Private Sub Fecha2_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Fecha2.TextChanged

    End Sub

    Private Sub tb_d_sucpertenece_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles tb_d_sucpertenece.TextChanged

    End Sub

    Private Sub tb_d_sucpertenece_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles tb_d_sucpertenece.KeyDown
        ' Up and Down arrows move focus along the chain TextBox2, tb_d_sucpertenece,
        ' tb_h_sucpertenece, Fecha2; setting Handled stops the box from also acting on the key.
        Select Case e.KeyCode
            Case Keys.Up
                TextBox2.Focus()
                e.Handled = True
            Case Keys.Down
                tb_h_sucpertenece.Focus()
                e.Handled = True
        End Select
    End Sub

    Private Sub tb_h_sucpertenece_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles tb_h_sucpertenece.TextChanged

    End Sub

    Private Sub tb_h_sucpertenece_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles tb_h_sucpertenece.KeyDown
        ' Same navigation one step further down the chain, with Down leading to Fecha2.
        Select Case e.KeyCode
            Case Keys.Up
                tb_d_sucpertenece.Focus()
                e.Handled = True
            Case Keys.Down
                Fecha2.Focus()
                e.Handled = True
        End Select
    End Sub

    Private Sub tb_d_sucpertenece_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles tb_d_sucpertenece.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        ' Any character not found in Principal.StringCadena is dropped by setting KeyAscii to 0,
        ' which marks the event handled at the end.
        If InStr(Principal.StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else
            ' Enter moves focus to the to-box but is not zeroed, so the key still reaches the
            ' control.
            If KeyAscii = 13 Then
                tb_h_sucpertenece.Focus()
            End If
            ' Code 42 is the asterisk: it opens the SUCURSAL search, and the asterisk itself is
            ' discarded afterwards.
            If KeyAscii = 42 Then
                Buscar_Tabla("SUCURSAL", "DESSUCURSAL", "CODSUCURSAL", "NUMSUCURSAL", "Buscar Sucursal", "", "", "", "", "", "", "", "", "", "", "", "")
                ' A key of "0" means no row was picked, so the box keeps its previous Tag, number
                ' and label; otherwise Tag receives the key that ArmarCondicion puts into the
                ' SUCURSALPERTENECE condition.
                If Not Campo_clave_tablas = "0" Then
                    tb_d_sucpertenece.Tag = Campo_clave_tablas
                    tb_d_sucpertenece.Text = Campo_numero_tablas
                    lbl_d_sucpertenece.Text = Campo_descripcion_tablas
                End If
                KeyAscii = 0
            End If
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

End Class
End Namespace

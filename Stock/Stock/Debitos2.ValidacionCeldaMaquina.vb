' Recomputes the machine grid and its summary text boxes each time a cell of dgMaquina finishes
' validation. The handler first turns blank grid cells into 0. For each row it then writes eight
' difference columns and looks up the row's product code through two table lookups. For codes "8",
' "9" and "7" it adds the row's differences, and those differences weighted by a per-machine
' factor, into separate sets of TxtMoneda boxes. Afterwards any empty TxtMoneda inside GroupBox11
' is set to 0, and MakeDataSetMaquina is called only once every derived column has been written.
Namespace Stock
Partial Public Class Debitos2
    Inherits System.Windows.Forms.Form

#Region "comprobantes"

    ''' <summary>
    ''' Fires after any cell edit is validated and rebuilds every derived value from the whole grid
    ''' rather than only the edited row, so its work grows with rows times columns.
    ''' </summary>
    Private Sub dgMaquina_CellValidated(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles dgMaquina.CellValidated
        ' Running totals per product code (8, 9, 7) and per difference column; as locals they
        ' start as Nothing on every call, so nothing carries over from a previous validation.
        Dim Sum8Col4 As String
        Dim Sum8Col8 As String
        Dim Sum8Col11 As String
        Dim Sum8Col14 As String
        Dim Sum8Col17 As String
        Dim Sum8Col20 As String
        Dim Sum8Col23 As String
        Dim Sum8Col26 As String
        Dim Sum9Col4 As String
        Dim Sum9Col8 As String
        Dim Sum9Col11 As String
        Dim Sum9Col14 As String
        Dim Sum9Col17 As String
        Dim Sum9Col20 As String
        Dim Sum9Col23 As String
        Dim Sum9Col26 As String
        Dim Sum7Col4 As String
        Dim Sum7Col8 As String
        Dim Sum7Col11 As String
        Dim Sum7Col14 As String
        Dim Sum7Col17 As String
        Dim Sum7Col20 As String
        Dim Sum7Col23 As String
        Dim Sum7Col26 As String

        ' Keeps the row index of the current cell in the form-level _y field before focus is moved
        ' around.
        _y = dgMaquina.CurrentCellAddress.Y

        TextBox34.Focus()
        ' The TxtMoneda boxes below are accumulated with += on their Text, so whatever they hold
        ' after this call is the starting point of each sum.
        Call limpiarP5()
        Call dgMaquina.Focus()
        Dim fila2, cantidad2 As Integer
        ' Every blank cell becomes 0 so that the subtractions and Val calls below always get a
        ' number; this includes column 1, which is later used as the machine number.
        For fila2 = 0 To dgMaquina.RowCount - 1
            For cantidad2 = 0 To dgMaquina.ColumnCount - 1
                If (Convert.ToString(dgMaquina.Item(cantidad2, fila2).Value) = "") Then
                    dgMaquina.Item(cantidad2, fila2).Value = 0
                End If
            Next
        Next

        Dim fila As Integer

        ' Each row gets eight differences, one per column pair: 2-3 into 4, 6-7 into 8, 9-10 into
        ' 11, 12-13 into 14, 15-16 into 17, 18-19 into 20, 21-22 into 23 and 24-25 into 26; for
        ' example 150 in column 2 and 120 in column 3 put 30 in column 4.
        For fila = 0 To dgMaquina.RowCount - 1
            dgMaquina.Item(4, fila).Value = dgMaquina.Item(2, fila).Value - dgMaquina.Item(3, fila).Value
            dgMaquina.Item(8, fila).Value = dgMaquina.Item(6, fila).Value - dgMaquina.Item(7, fila).Value
            dgMaquina.Item(11, fila).Value = dgMaquina.Item(9, fila).Value - dgMaquina.Item(10, fila).Value
            dgMaquina.Item(14, fila).Value = dgMaquina.Item(12, fila).Value - dgMaquina.Item(13, fila).Value
            dgMaquina.Item(17, fila).Value = dgMaquina.Item(15, fila).Value - dgMaquina.Item(16, fila).Value
            dgMaquina.Item(20, fila).Value = dgMaquina.Item(18, fila).Value - dgMaquina.Item(19, fila).Value

            dgMaquina.Item(23, fila).Value = dgMaquina.Item(21, fila).Value - dgMaquina.Item(22, fila).Value
            dgMaquina.Item(26, fila).Value = dgMaquina.Item(24, fila).Value - dgMaquina.Item(25, fila).Value

            'contador del total

            tipoCafe = Principal.funcion.Descripcion_Tabla("TIPOMAQUINA", "MAQUINA", "NUMMAQUINA", dgMaquina.Item(1, fila).Value, Principal.EmpCodigo)
            ' Together with the previous line this maps the machine number in column 1 to a
            ' machine type through table MAQUINA, then that type to a product code through table
            ' TIPOMAQUINA; the code chooses the Case below.
            tipoCafe = Principal.funcion.Descripcion_Tabla("CODPRODUCTO", "TIPOMAQUINA", "CODTIPO", tipoCafe, Principal.EmpCodigo)

            ' The factor for this machine is used only through Val, so a value that does not start
            ' with a number counts as 0 and adds nothing to the weighted boxes for this row.
            grCafe = Principal.funcion.cmdText(dgMaquina.Item(1, fila).Value, 1)

            ' The cases compare against string literals; a row whose code is anything else,
            ' including an empty lookup result, adds nothing to any box.
            Select Case tipoCafe
                Case "8"
                    ' Each difference column is added both to its own text box and to the matching
                    ' local sum, which later fills the group totals.
                    TxtMoneda63.Text += dgMaquina.Item(4, fila).Value
                    Sum8Col4 += dgMaquina.Item(4, fila).Value
                    TxtMoneda64.Text += dgMaquina.Item(8, fila).Value
                    Sum8Col8 += dgMaquina.Item(8, fila).Value
                    TxtMoneda65.Text += dgMaquina.Item(11, fila).Value
                    Sum8Col11 += dgMaquina.Item(11, fila).Value
                    TxtMoneda78.Text += dgMaquina.Item(14, fila).Value
                    Sum8Col14 += dgMaquina.Item(14, fila).Value
                    TxtMoneda79.Text += dgMaquina.Item(17, fila).Value
                    Sum8Col17 += dgMaquina.Item(17, fila).Value
                    TxtMoneda80.Text += dgMaquina.Item(20, fila).Value
                    Sum8Col20 += dgMaquina.Item(20, fila).Value
                    TxtMoneda81.Text += dgMaquina.Item(23, fila).Value
                    Sum8Col23 += dgMaquina.Item(23, fila).Value
                    TxtMoneda82.Text += dgMaquina.Item(26, fila).Value
                    Sum8Col26 += dgMaquina.Item(26, fila).Value
                    ' Weighted boxes add factor times difference: with a factor of 7 and 30 in
                    ' column 4, this row adds 210.
                    TxtMoneda83.Text += Val(grCafe) * Val(dgMaquina.Item(4, fila).Value)
                    TxtMoneda84.Text += Val(grCafe) * Val(dgMaquina.Item(8, fila).Value)
                    TxtMoneda85.Text += Val(grCafe) * Val(dgMaquina.Item(11, fila).Value)
                    TxtMoneda86.Text += Val(grCafe) * Val(dgMaquina.Item(14, fila).Value)
                    TxtMoneda87.Text += Val(grCafe) * Val(dgMaquina.Item(17, fila).Value)
                    TxtMoneda88.Text += Val(grCafe) * Val(dgMaquina.Item(20, fila).Value)

                    TxtMoneda89.Text += Val(grCafe) * Val(dgMaquina.Item(23, fila).Value)
                    TxtMoneda90.Text += Val(grCafe) * Val(dgMaquina.Item(26, fila).Value)

                    TxtMoneda91.Text += Val(grCafe) * Val(dgMaquina.Item(17, fila).Value)
                    TxtMoneda92.Text += Val(grCafe) * Val(dgMaquina.Item(17, fila).Value)

                ' Same layout as code 8, writing into TxtMoneda93 to TxtMoneda110 and the Sum9
                ' variables.
                Case "9"
                    TxtMoneda93.Text += dgMaquina.Item(4, fila).Value
                    Sum9Col4 += dgMaquina.Item(4, fila).Value
                    TxtMoneda94.Text += dgMaquina.Item(8, fila).Value
                    Sum9Col8 += dgMaquina.Item(8, fila).Value
                    TxtMoneda95.Text += dgMaquina.Item(11, fila).Value
                    Sum9Col11 += dgMaquina.Item(11, fila).Value
                    TxtMoneda96.Text += dgMaquina.Item(14, fila).Value
                    Sum9Col14 += dgMaquina.Item(14, fila).Value
                    TxtMoneda97.Text += dgMaquina.Item(17, fila).Value
                    Sum9Col17 += dgMaquina.Item(17, fila).Value
                    TxtMoneda98.Text += dgMaquina.Item(20, fila).Value
                    Sum9Col20 += dgMaquina.Item(20, fila).Value
                    TxtMoneda99.Text += dgMaquina.Item(23, fila).Value
                    Sum9Col23 += dgMaquina.Item(23, fila).Value
                    TxtMoneda100.Text += dgMaquina.Item(26, fila).Value
                    Sum9Col26 += dgMaquina.Item(26, fila).Value
                    TxtMoneda101.Text += Val(grCafe) * Val(dgMaquina.Item(4, fila).Value)
                    TxtMoneda102.Text += Val(grCafe) * Val(dgMaquina.Item(8, fila).Value)
                    TxtMoneda103.Text += Val(grCafe) * Val(dgMaquina.Item(11, fila).Value)
                    TxtMoneda104.Text += Val(grCafe) * Val(dgMaquina.Item(14, fila).Value)
                    TxtMoneda105.Text += Val(grCafe) * Val(dgMaquina.Item(17, fila).Value)
                    TxtMoneda106.Text += Val(grCafe) * Val(dgMaquina.Item(20, fila).Value)

                    TxtMoneda107.Text += Val(grCafe) * Val(dgMaquina.Item(23, fila).Value)
                    TxtMoneda108.Text += Val(grCafe) * Val(dgMaquina.Item(26, fila).Value)

                    TxtMoneda109.Text += Val(grCafe) * Val(dgMaquina.Item(17, fila).Value)
                    TxtMoneda110.Text += Val(grCafe) * Val(dgMaquina.Item(17, fila).Value)
                ' Same layout again, writing into TxtMoneda111 to TxtMoneda128 and the Sum7
                ' variables.
                Case "7"
                    TxtMoneda111.Text += dgMaquina.Item(4, fila).Value
                    Sum7Col4 += dgMaquina.Item(4, fila).Value
                    TxtMoneda112.Text += dgMaquina.Item(8, fila).Value
                    Sum7Col8 += dgMaquina.Item(8, fila).Value
                    TxtMoneda113.Text += dgMaquina.Item(11, fila).Value
                    Sum7Col11 += dgMaquina.Item(11, fila).Value
                    TxtMoneda114.Text += dgMaquina.Item(14, fila).Value
                    Sum7Col14 += dgMaquina.Item(14, fila).Value
                    TxtMoneda115.Text += dgMaquina.Item(17, fila).Value
                    Sum7Col17 += dgMaquina.Item(17, fila).Value
                    TxtMoneda116.Text += dgMaquina.Item(20, fila).Value
                    Sum7Col20 += dgMaquina.Item(20, fila).Value
                    TxtMoneda117.Text += dgMaquina.Item(23, fila).Value
                    Sum7Col23 += dgMaquina.Item(23, fila).Value
                    TxtMoneda118.Text += dgMaquina.Item(26, fila).Value
                    Sum7Col26 += dgMaquina.Item(26, fila).Value
                    TxtMoneda119.Text += Val(grCafe) * Val(dgMaquina.Item(4, fila).Value)
                    TxtMoneda120.Text += Val(grCafe) * Val(dgMaquina.Item(8, fila).Value)
                    TxtMoneda121.Text += Val(grCafe) * Val(dgMaquina.Item(11, fila).Value)
                    TxtMoneda122.Text += Val(grCafe) * Val(dgMaquina.Item(14, fila).Value)
                    TxtMoneda123.Text += Val(grCafe) * Val(dgMaquina.Item(17, fila).Value)
                    TxtMoneda124.Text += Val(grCafe) * Val(dgMaquina.Item(20, fila).Value)
                    TxtMoneda125.Text += Val(grCafe) * Val(dgMaquina.Item(23, fila).Value)
                    TxtMoneda126.Text += Val(grCafe) * Val(dgMaquina.Item(26, fila).Value)
                    TxtMoneda127.Text += Val(grCafe) * Val(dgMaquina.Item(17, fila).Value)
                    TxtMoneda128.Text += Val(grCafe) * Val(dgMaquina.Item(17, fila).Value)
            End Select

            ' These totals are reassigned on every row, so after the last row they show the sums
            ' over all rows; with an empty grid they are never touched.
            TxtMoneda32.Text = Sum8Col4
            TxtMoneda33.Text = Sum8Col8
            TxtMoneda34.Text = Sum8Col11
            TxtMoneda36.Text = Sum8Col14
            TxtMoneda37.Text = Sum8Col17
            TxtMoneda38.Text = Sum8Col23
            TxtMoneda39.Text = Sum8Col20
            TxtMoneda40.Text = Sum8Col26

            TxtMoneda42.Text = Sum9Col4
            TxtMoneda43.Text = Sum9Col8
            TxtMoneda44.Text = Sum9Col11
            TxtMoneda45.Text = Sum9Col14
            TxtMoneda46.Text = Sum9Col17
            TxtMoneda47.Text = Sum9Col23
            TxtMoneda48.Text = Sum9Col20
            TxtMoneda49.Text = Sum9Col26

            TxtMoneda53.Text = Sum7Col4
            TxtMoneda54.Text = Sum7Col8
            TxtMoneda55.Text = Sum7Col11
            TxtMoneda56.Text = Sum7Col14
            TxtMoneda57.Text = Sum7Col17
            TxtMoneda58.Text = Sum7Col23
            TxtMoneda59.Text = Sum7Col20
            TxtMoneda60.Text = Sum7Col26

        Next


        ' Only TxtMoneda controls placed directly in GroupBox11 are checked, and any that are
        ' still empty show 0.
        For Each C As Control In GroupBox11.Controls
            If TypeOf C Is TxtMoneda.TxtMoneda Then
                If C.Text = "" Then
                    C.Text = 0
                End If
            End If

        Next

        ' Runs last, after blanks are zeroed and all difference columns are written.
        Call MakeDataSetMaquina()
    End Sub
#End Region
End Class
End Namespace

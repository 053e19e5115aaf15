' Recomputes the machine grid's per-row differences and product-group totals each time a cell in
' dgMaquina is validated. The handler first records the current row and moves focus away and back,
' then turns empty grid cells into 0 so the arithmetic that follows has numbers. For each row it
' subtracts eight column pairs, looks up the row's product code through two table lookups keyed by
' the machine number in column 1, and adds the differences into the TxtMoneda boxes for product
' code 8, 9 or 7. Blank boxes in GroupBox11 are then set to 0, and MakeDataSetMaquina runs last on
' the finished grid and boxes.
Namespace Stock
Partial Public Class Debitos_FacturacionElectronica
    Inherits System.Windows.Forms.Form

    Private Sub dgMaquina_CellValidated(sender As Object, e As System.Windows.Forms.DataGridViewCellEventArgs) Handles dgMaquina.CellValidated
        Dim TotalImporteMac As String
        Dim TotalImporteMac1 As String
        Dim TotalImporteMac2 As String
        Dim TotalImporteMac3 As String
        Dim TotalImporteMac4 As String
        Dim TotalImporteMac5 As String
        Dim TotalImporteMac6 As String
        Dim TotalImporteMac7 As String

        Dim TotalImporteMac8 As String
        Dim TotalImporteMac9 As String
        Dim TotalImporteMac10 As String
        Dim TotalImporteMac11 As String
        Dim TotalImporteMac12 As String
        Dim TotalImporteMac13 As String
        Dim TotalImporteMac14 As String
        Dim TotalImporteMac15 As String

        Dim TotalImporteMac16 As String
        Dim TotalImporteMac17 As String
        Dim TotalImporteMac18 As String
        Dim TotalImporteMac19 As String
        Dim TotalImporteMac20 As String
        Dim TotalImporteMac21 As String
        Dim TotalImporteMac22 As String
        Dim TotalImporteMac23 As String

        ' Saves the row index of the current cell into the form field _y before focus leaves the
        ' grid on the next lines.
        _y = dgMaquina.CurrentCellAddress.Y
        txtTipoComprobante4.Focus()
        ' limpiarP5 runs before any totals are summed, so whatever it changes is in place before
        ' the accumulation below adds onto the TxtMoneda boxes.
        limpiarP5()
        dgMaquina.Focus()

        ' Every cell of every row whose text is empty becomes 0, so the subtractions and Val calls
        ' below always get a number and never a blank.
        For i As Integer = 0 To dgMaquina.RowCount - 1
            For j As Integer = 0 To dgMaquina.ColumnCount - 1
                If dgMaquina.Item(j, i).Value.ToString = "" Then
                    dgMaquina.Item(j, i).Value = 0
                End If
            Next
        Next

        ' One pass per row: compute the row's differences, then add them into the boxes for its
        ' product code.
        For w As Integer = 0 To dgMaquina.RowCount - 1
            ' Eight column pairs give eight differences, written into columns 4, 8, 11, 14, 17,
            ' 20, 23 and 26. Example: column 2 = 150 and column 3 = 120 put 30 in column 4. These
            ' result columns are the only values added up below.
            dgMaquina.Item(4, w).Value = dgMaquina.Item(2, w).Value - dgMaquina.Item(3, w).Value  'tot M1
            dgMaquina.Item(8, w).Value = dgMaquina.Item(6, w).Value - dgMaquina.Item(7, w).Value  'tot M2
            dgMaquina.Item(11, w).Value = dgMaquina.Item(9, w).Value - dgMaquina.Item(10, w).Value  'tot M3
            dgMaquina.Item(14, w).Value = dgMaquina.Item(12, w).Value - dgMaquina.Item(13, w).Value  'tot M4
            dgMaquina.Item(17, w).Value = dgMaquina.Item(15, w).Value - dgMaquina.Item(16, w).Value  'tot M5
            dgMaquina.Item(20, w).Value = dgMaquina.Item(18, w).Value - dgMaquina.Item(19, w).Value  'tot M6
            dgMaquina.Item(23, w).Value = dgMaquina.Item(21, w).Value - dgMaquina.Item(22, w).Value  'tot M7
            dgMaquina.Item(26, w).Value = dgMaquina.Item(24, w).Value - dgMaquina.Item(25, w).Value 'tot M8
            ' Two-step lookup: the machine number in column 1 gives that machine's TIPOMAQUINA
            ' value from MAQUINA, and that value is then used to read CODPRODUCTO from
            ' TIPOMAQUINA, all for the company EmpCodigo.
            tipoCafe = funcion.Descripcion_Tabla("TIPOMAQUINA", "MAQUINA", "NUMMAQUINA", dgMaquina.Item(1, w).Value, EmpCodigo)
            tipoCafe = funcion.Descripcion_Tabla("CODPRODUCTO", "TIPOMAQUINA", "CODTIPO", tipoCafe, EmpCodigo)
            ' grCafe comes from funcion.cmdText for the same machine number. It is only used
            ' through Val, so text that is not numeric counts as 0 in the products below.
            grCafe = funcion.cmdText(dgMaquina.Item(1, w).Value, 1)

            ' A row whose product code is not "8", "9" or "7" skips every branch and adds nothing
            ' to any total, though its differences were still written into the grid.
            Select Case tipoCafe
                Case "8"
                    'TXTTOTALIMP1
                    TxtMoneda63.Text = TxtMoneda63.Text + dgMaquina.Item(4, w).Value
                    ' The local totals start as Nothing on each call to this handler. Unlike the
                    ' boxes above, they sum only the rows seen during this call.
                    TotalImporteMac = TotalImporteMac + dgMaquina.Item(4, w).Value
                    'TXTTOTALIMP2
                    TxtMoneda64.Text = TxtMoneda64.Text + dgMaquina.Item(8, w).Value
                    TotalImporteMac1 = TotalImporteMac1 + dgMaquina.Item(8, w).Value
                    'TXTTOTALIMP3
                    TxtMoneda65.Text = TxtMoneda65.Text + dgMaquina.Item(11, w).Value
                    TotalImporteMac2 = TotalImporteMac2 + dgMaquina.Item(11, w).Value
                    '------------------------------------------------------------------------
                    'txttotalimporte4
                    TxtMoneda78.Text = TxtMoneda78.Text + dgMaquina.Item(14, w).Value
                    TotalImporteMac3 = TotalImporteMac3 + dgMaquina.Item(14, w).Value
                    'txttotalimporte5
                    TxtMoneda79.Text = TxtMoneda79.Text + dgMaquina.Item(17, w).Value
                    TotalImporteMac4 = TotalImporteMac4 + dgMaquina.Item(17, w).Value
                    'txttotalimporte6
                    TxtMoneda80.Text = TxtMoneda80.Text + dgMaquina.Item(20, w).Value
                    '----------------------------------------------------------------------
                    TotalImporteMac5 = TotalImporteMac5 + dgMaquina.Item(20, w).Value
                    'txttotalimporte7
                    TxtMoneda81.Text = TxtMoneda81.Text + dgMaquina.Item(23, w).Value
                    TotalImporteMac6 = TotalImporteMac6 + dgMaquina.Item(23, w).Value
                    'txttotalimporte8
                    TxtMoneda82.Text = TxtMoneda82.Text + dgMaquina.Item(26, w).Value
                    TotalImporteMac7 = TotalImporteMac7 + dgMaquina.Item(26, w).Value

                    'COSTO CAFE
                    TxtMoneda83.Text = CDbl(TxtMoneda83.Text) + Val(grCafe) * Val(dgMaquina.Item(4, w).Value)
                    TxtMoneda84.Text = CDbl(TxtMoneda84.Text) + Val(grCafe) * Val(dgMaquina.Item(8, w).Value)
                    TxtMoneda85.Text = CDbl(TxtMoneda85.Text) + Val(grCafe) * Val(dgMaquina.Item(11, w).Value)
                    'Nro 4
                    TxtMoneda86.Text = CDbl(TxtMoneda86.Text) + Val(grCafe) * Val(dgMaquina.Item(14, w).Value)
                    TxtMoneda87.Text = CDbl(TxtMoneda87.Text) + Val(grCafe) * Val(dgMaquina.Item(17, w).Value)
                    TxtMoneda88.Text = CDbl(TxtMoneda88.Text) + Val(grCafe) * Val(dgMaquina.Item(20, w).Value)
                    TxtMoneda89.Text = CDbl(TxtMoneda89.Text) + Val(grCafe) * Val(dgMaquina.Item(23, w).Value)
                    TxtMoneda90.Text = CDbl(TxtMoneda90.Text) + Val(grCafe) * Val(dgMaquina.Item(26, w).Value)

                    'vuelto importe
                    TxtMoneda91.Text = CDbl(TxtMoneda91.Text) + Val(grCafe) * Val(dgMaquina.Item(17, w).Value)
                    'vuelto cafe
                    TxtMoneda92.Text = CDbl(TxtMoneda92.Text) + Val(grCafe) * Val(dgMaquina.Item(17, w).Value)
                ' Same layout as the code "8" branch, but its sums go to TxtMoneda93 through
                ' TxtMoneda110 and to TotalImporteMac8 through TotalImporteMac15.
                Case "9"
                    'TXTTOTALIMP1
                    TxtMoneda93.Text = TxtMoneda93.Text + dgMaquina.Item(4, w).Value
                    TotalImporteMac8 = TotalImporteMac8 + dgMaquina.Item(4, w).Value
                    'TXTTOTALIMP2
                    TxtMoneda94.Text = TxtMoneda94.Text + dgMaquina.Item(8, w).Value
                    TotalImporteMac9 = TotalImporteMac9 + dgMaquina.Item(8, w).Value
                    'TXTTOTALIMP3
                    TxtMoneda95.Text = TxtMoneda95.Text + dgMaquina.Item(11, w).Value
                    TotalImporteMac10 = TotalImporteMac10 + dgMaquina.Item(11, w).Value
                    '------------------------------------------------------------------------
                    'txttotalimporte4
                    TxtMoneda96.Text = TxtMoneda96.Text + dgMaquina.Item(14, w).Value
                    TotalImporteMac11 = TotalImporteMac11 + dgMaquina.Item(14, w).Value
                    'txttotalimporte5
                    TxtMoneda97.Text = TxtMoneda97.Text + dgMaquina.Item(17, w).Value
                    TotalImporteMac12 = TotalImporteMac12 + dgMaquina.Item(17, w).Value
                    'txttotalimporte6
                    TxtMoneda98.Text = TxtMoneda98.Text + dgMaquina.Item(20, w).Value
                    '----------------------------------------------------------------------
                    TotalImporteMac13 = TotalImporteMac13 + dgMaquina.Item(20, w).Value
                    'txttotalimporte7
                    TxtMoneda99.Text = TxtMoneda99.Text + dgMaquina.Item(23, w).Value
                    TotalImporteMac14 = TotalImporteMac14 + dgMaquina.Item(23, w).Value
                    'txttotalimporte8
                    TxtMoneda100.Text = TxtMoneda100.Text + dgMaquina.Item(26, w).Value
                    TotalImporteMac15 = TotalImporteMac15 + dgMaquina.Item(26, w).Value

                    'COSTO CAFE
                    TxtMoneda101.Text = CDbl(TxtMoneda101.Text) + Val(grCafe) * Val(dgMaquina.Item(4, w).Value)
                    TxtMoneda102.Text = CDbl(TxtMoneda102.Text) + Val(grCafe) * Val(dgMaquina.Item(8, w).Value)
                    TxtMoneda103.Text = CDbl(TxtMoneda103.Text) + Val(grCafe) * Val(dgMaquina.Item(11, w).Value)
                    'Nro 4
                    TxtMoneda104.Text = CDbl(TxtMoneda104.Text) + Val(grCafe) * Val(dgMaquina.Item(14, w).Value)
                    TxtMoneda105.Text = CDbl(TxtMoneda105.Text) + Val(grCafe) * Val(dgMaquina.Item(17, w).Value)
                    TxtMoneda106.Text = CDbl(TxtMoneda106.Text) + Val(grCafe) * Val(dgMaquina.Item(20, w).Value)
                    TxtMoneda107.Text = CDbl(TxtMoneda107.Text) + Val(grCafe) * Val(dgMaquina.Item(23, w).Value)
                    TxtMoneda108.Text = CDbl(TxtMoneda108.Text) + Val(grCafe) * Val(dgMaquina.Item(26, w).Value)

                    'vuelto importe
                    TxtMoneda109.Text = CDbl(TxtMoneda109.Text) + Val(grCafe) * Val(dgMaquina.Item(17, w).Value)
                    ' Like TxtMoneda109, this box takes grCafe times the column 17 difference.
                    TxtMoneda110.Text = CDbl(TxtMoneda110.Text) + Val(grCafe) * Val(dgMaquina.Item(17, w).Value)

                Case "7" 'CODIGO NUMERO 7 EN TABLA TIPO MAQUINA PARA EL PRODUCTO LECHE - CAPUCHINO)
                    'TXTTOTALIMP1
                    TxtMoneda111.Text = TxtMoneda111.Text + dgMaquina.Item(4, w).Value
                    TotalImporteMac16 = TotalImporteMac16 + dgMaquina.Item(4, w).Value
                    'TXTTOTALIMP2
                    TxtMoneda112.Text = TxtMoneda112.Text + dgMaquina.Item(8, w).Value
                    TotalImporteMac17 = TotalImporteMac17 + dgMaquina.Item(8, w).Value
                    'TXTTOTALIMP3
                    TxtMoneda113.Text = TxtMoneda113.Text + dgMaquina.Item(11, w).Value
                    TotalImporteMac18 = TotalImporteMac18 + dgMaquina.Item(11, w).Value
                    '------------------------------------------------------------------------
                    'txttotalimporte4
                    TxtMoneda114.Text = TxtMoneda114.Text + dgMaquina.Item(14, w).Value
                    TotalImporteMac19 = TotalImporteMac19 + dgMaquina.Item(14, w).Value
                    'txttotalimporte5
                    TxtMoneda115.Text = TxtMoneda115.Text + dgMaquina.Item(17, w).Value
                    TotalImporteMac20 = TotalImporteMac20 + dgMaquina.Item(17, w).Value
                    'txttotalimporte6
                    TxtMoneda116.Text = TxtMoneda116.Text + dgMaquina.Item(20, w).Value
                    '----------------------------------------------------------------------
                    TotalImporteMac21 = TotalImporteMac21 + dgMaquina.Item(20, w).Value
                    'txttotalimporte7
                    TxtMoneda117.Text = TxtMoneda117.Text + dgMaquina.Item(23, w).Value
                    TotalImporteMac22 = TotalImporteMac22 + dgMaquina.Item(23, w).Value
                    'txttotalimporte8
                    TxtMoneda118.Text = TxtMoneda118.Text + dgMaquina.Item(26, w).Value
                    TotalImporteMac23 = TotalImporteMac23 + dgMaquina.Item(26, w).Value

                    'COSTO CAFE
                    TxtMoneda119.Text = CDbl(TxtMoneda119.Text) + Val(grCafe) * Val(dgMaquina.Item(4, w).Value)
                    TxtMoneda120.Text = CDbl(TxtMoneda120.Text) + Val(grCafe) * Val(dgMaquina.Item(8, w).Value)
                    TxtMoneda121.Text = CDbl(TxtMoneda121.Text) + Val(grCafe) * Val(dgMaquina.Item(11, w).Value)
                    'Nro 4
                    TxtMoneda122.Text = CDbl(TxtMoneda122.Text) + Val(grCafe) * Val(dgMaquina.Item(14, w).Value)
                    TxtMoneda123.Text = CDbl(TxtMoneda123.Text) + Val(grCafe) * Val(dgMaquina.Item(17, w).Value)
                    TxtMoneda124.Text = CDbl(TxtMoneda124.Text) + Val(grCafe) * Val(dgMaquina.Item(20, w).Value)
                    TxtMoneda125.Text = CDbl(TxtMoneda125.Text) + Val(grCafe) * Val(dgMaquina.Item(23, w).Value)
                    TxtMoneda126.Text = CDbl(TxtMoneda126.Text) + Val(grCafe) * Val(dgMaquina.Item(26, w).Value)

                    'vuelto importe
                    TxtMoneda127.Text = CDbl(TxtMoneda127.Text) + Val(grCafe) * Val(dgMaquina.Item(17, w).Value)
                    TxtMoneda128.Text = CDbl(TxtMoneda128.Text) + Val(grCafe) * Val(dgMaquina.Item(17, w).Value)

            End Select

            ' These 24 boxes are overwritten after every row, so only the values written after the
            ' last row remain. A total that no matching row touched stays Nothing and shows as
            ' empty text, which the loop after this one turns into 0.
            TxtMoneda32.Text = TotalImporteMac
            TxtMoneda33.Text = TotalImporteMac1
            TxtMoneda34.Text = TotalImporteMac2
            TxtMoneda36.Text = TotalImporteMac3
            TxtMoneda37.Text = TotalImporteMac4
            ' The pairing is as written: TxtMoneda38 gets TotalImporteMac6 and TxtMoneda39 gets
            ' TotalImporteMac5. Any box that reads these totals depends on this order.
            TxtMoneda38.Text = TotalImporteMac6
            TxtMoneda39.Text = TotalImporteMac5
            TxtMoneda40.Text = TotalImporteMac7

            TxtMoneda42.Text = TotalImporteMac8
            TxtMoneda43.Text = TotalImporteMac9
            TxtMoneda44.Text = TotalImporteMac10
            TxtMoneda45.Text = TotalImporteMac11
            TxtMoneda46.Text = TotalImporteMac12
            ' TxtMoneda47 and TxtMoneda48 use the same swapped order as TxtMoneda38 and
            ' TxtMoneda39, here with TotalImporteMac14 and TotalImporteMac13.
            TxtMoneda47.Text = TotalImporteMac14
            TxtMoneda48.Text = TotalImporteMac13
            TxtMoneda49.Text = TotalImporteMac15
            TxtMoneda53.Text = TotalImporteMac16
            TxtMoneda54.Text = TotalImporteMac17
            TxtMoneda55.Text = TotalImporteMac18
            TxtMoneda56.Text = TotalImporteMac19
            TxtMoneda57.Text = TotalImporteMac20
            ' TxtMoneda58 and TxtMoneda59 repeat that order, using TotalImporteMac22 and
            ' TotalImporteMac21.
            TxtMoneda58.Text = TotalImporteMac22
            TxtMoneda59.Text = TotalImporteMac21
            TxtMoneda60.Text = TotalImporteMac23
        Next

        ' Only TxtMoneda controls directly inside GroupBox11 are checked. Controls nested in inner
        ' containers, and controls of other types, are left as they are.
        For Each Ctl As Control In GroupBox11.Controls
            If TypeOf Ctl Is TxtMoneda.TxtMoneda Then
                If Ctl.Text = "" Then
                    ' Setting an empty box to 0 means later CDbl reads of its text get a number
                    ' instead of an empty string.
                    Ctl.Text = 0
                End If
            End If
        Next
        ' Runs only after the grid cells and every total box have their final values for this
        ' validation.
        MakeDataSetMaquina()
    End Sub
End Class
End Namespace

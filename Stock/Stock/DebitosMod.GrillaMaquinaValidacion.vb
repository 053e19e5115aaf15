' Recalculates the machine grid's derived columns and per-type totals each time a cell of
' dgMaquina is validated. For every row it subtracts paired columns into result columns and
' resolves the row's type through two table lookups keyed on column 1. It then adds those results,
' and their products with a per-row factor, into the text boxes assigned to that type. Running
' sums kept in local strings are copied to a second set of display boxes, empty boxes in
' GroupBox11 are set to 0, and MakeDataSetMaquina runs only after all totals are in place. The
' handler shares the fields _y, tipoCafe and grCafe with the rest of the partial form class.
Imports System.Drawing.Imaging
Imports CrystalDecisions.CrystalReports.Engine


Namespace Stock
Partial Public Class DebitosMod
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Every row is recomputed on each validation, not only the row that was edited.
    ''' </summary>
    Private Sub dgMaquina_CellValidated(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles dgMaquina.CellValidated
        ' These locals are running totals across rows and start as Nothing on every call. A type
        ' with no matching rows leaves its sums unassigned, so the boxes that receive them end up
        ' with empty text.
        Dim suma As String
        Dim SumaNotaNegra As String
        Dim SumaNotaRoja As String
        Dim SumaNotaMarine As String
        Dim SumaNotaBancaria As String
        Dim sumaSeparador As String
        Dim sumaTapa As String
        Dim sumaPocillo As String
        Dim sumaCalentador As String
        Dim sumaAgitador As String
        Dim sumaImpresora As String
        Dim sumaCortina As String
        Dim SumaNotaNegra1 As String
        Dim SumaNotaRoja1 As String
        Dim SumaNotaMarine1 As String
        Dim sumaSeparador1 As String
        Dim sumaTapa1 As String
        Dim sumaPocillo1 As String
        Dim SumaNotaBancaria1 As String
        Dim sumaAlcohol1 As String
        Dim sumaAlcohol As String
        Dim sumaFuelle As String
        Dim sumaBobina As String
        Dim sumaAnular As String
        ' Records the row of the current cell before focus is moved away from the grid and back.
        _y = dgMaquina.CurrentCellAddress.Y
        TextBox34.Focus()
        ' Runs before any accumulation. The boxes below add onto whatever Text they hold when the
        ' loop starts, so the totals depend on the state left here.
        limpiarP5()
        dgMaquina.Focus()

        ' Empty cells are replaced with 0 across the whole grid so the subtractions below work on
        ' numbers instead of empty text.
        For i As Integer = 0 To dgMaquina.RowCount - 1
            For j As Integer = 0 To dgMaquina.ColumnCount - 1
                If dgMaquina(j, i).Value.ToString = "" Then dgMaquina(j, i).Value = 0
            Next
        Next
        ' Each result column is the left cell minus the right cell of its pair. For example,
        ' column 2 = 10 and column 3 = 4 gives column 4 = 6.
        For i As Integer = 0 To dgMaquina.RowCount - 1
            dgMaquina(4, i).Value = dgMaquina(2, i).Value - dgMaquina(3, i).Value
            dgMaquina(8, i).Value = dgMaquina(6, i).Value - dgMaquina(7, i).Value
            dgMaquina(11, i).Value = dgMaquina(9, i).Value - dgMaquina(10, i).Value
            dgMaquina(14, i).Value = dgMaquina(12, i).Value - dgMaquina(13, i).Value
            dgMaquina(17, i).Value = dgMaquina(15, i).Value - dgMaquina(16, i).Value
            dgMaquina(20, i).Value = dgMaquina(18, i).Value - dgMaquina(19, i).Value
            dgMaquina(23, i).Value = dgMaquina(21, i).Value - dgMaquina(22, i).Value
            dgMaquina(26, i).Value = dgMaquina(24, i).Value - dgMaquina(25, i).Value
            ' Two-step lookup: the machine number in column 1 gives TIPOMAQUINA from MAQUINA, and
            ' that value gives CODPRODUCTO from TIPOMAQUINA. A code other than "8", "9" or "7"
            ' still gets its differences but adds nothing to any total.
            tipoCafe = funcion.Descripcion_Tabla("TIPOMAQUINA", "MAQUINA", "NUMMAQUINA", dgMaquina(1, i).Value, EmpCodigo)
            tipoCafe = funcion.Descripcion_Tabla("CODPRODUCTO", "TIPOMAQUINA", "CODTIPO", tipoCafe, EmpCodigo)
            ' grCafe is the row's multiplier, fetched with column 1. Val reads only its leading
            ' numeric part, so a non-numeric value multiplies as 0.
            grCafe = funcion.cmdText(dgMaquina(1, i).Value, 1)
            ' Each type code writes to its own block of boxes, so the same result column feeds
            ' different boxes depending on the row's type.
            Select Case tipoCafe
                Case "8"
                    ' For type "8", the result columns 4, 8, 11, 14, 17, 20, 23 and 26 accumulate
                    ' in TxtMoneda63 through TxtMoneda82, with a matching local sum for each.
                    TxtMoneda63.Text = TxtMoneda63.Text + dgMaquina(4, i).Value
                    suma = suma + dgMaquina(4, i).Value
                    TxtMoneda64.Text = TxtMoneda64.Text + dgMaquina(8, i).Value
                    SumaNotaNegra = SumaNotaNegra + dgMaquina(8, i).Value
                    TxtMoneda65.Text = TxtMoneda65.Text + dgMaquina(11, i).Value
                    SumaNotaRoja = SumaNotaRoja + dgMaquina(11, i).Value
                    TxtMoneda78.Text = TxtMoneda78.Text + dgMaquina(14, i).Value
                    SumaNotaMarine = SumaNotaMarine + dgMaquina(14, i).Value
                    TxtMoneda79.Text = TxtMoneda79.Text + dgMaquina(17, i).Value
                    SumaNotaBancaria = SumaNotaBancaria + dgMaquina(17, i).Value
                    TxtMoneda80.Text = TxtMoneda80.Text + dgMaquina(20, i).Value
                    sumaSeparador = sumaSeparador + dgMaquina(20, i).Value
                    TxtMoneda81.Text = TxtMoneda81.Text + dgMaquina(23, i).Value
                    sumaTapa = sumaTapa + dgMaquina(23, i).Value
                    TxtMoneda82.Text = TxtMoneda82.Text + dgMaquina(26, i).Value
                    sumaPocillo = sumaPocillo + dgMaquina(26, i).Value
                    ' Products of the multiplier and each result column accumulate in TxtMoneda83
                    ' through TxtMoneda90. For example, grCafe "7" with column 4 = 6 adds 42 to
                    ' TxtMoneda83.
                    TxtMoneda83.Text = TxtMoneda83.Text + (Val(grCafe) * Val(dgMaquina(4, i).Value))
                    TxtMoneda84.Text = TxtMoneda84.Text + (Val(grCafe) * Val(dgMaquina(8, i).Value))
                    TxtMoneda85.Text = TxtMoneda85.Text + (Val(grCafe) * Val(dgMaquina(11, i).Value))
                    TxtMoneda86.Text = TxtMoneda86.Text + (Val(grCafe) * Val(dgMaquina(14, i).Value))
                    TxtMoneda87.Text = TxtMoneda87.Text + (Val(grCafe) * Val(dgMaquina(17, i).Value))
                    TxtMoneda88.Text = TxtMoneda88.Text + (Val(grCafe) * Val(dgMaquina(20, i).Value))
                    TxtMoneda89.Text = TxtMoneda89.Text + (Val(grCafe) * Val(dgMaquina(23, i).Value))
                    TxtMoneda90.Text = TxtMoneda90.Text + (Val(grCafe) * Val(dgMaquina(26, i).Value))

                    ' Column 17's product is also added to these two boxes, in addition to
                    ' TxtMoneda87.
                    TxtMoneda91.Text = TxtMoneda91.Text + (Val(grCafe) * Val(dgMaquina(17, i).Value))
                    TxtMoneda92.Text = TxtMoneda92.Text + (Val(grCafe) * Val(dgMaquina(17, i).Value))
                ' Type "9" follows the same pattern in TxtMoneda93 through TxtMoneda110. The local
                ' sum names are shifted against the columns here, for instance SumaNotaNegra1
                ' holds column 4.
                Case "9"
                    TxtMoneda93.Text = TxtMoneda93.Text + dgMaquina(4, i).Value
                    SumaNotaNegra1 = SumaNotaNegra1 + dgMaquina(4, i).Value
                    TxtMoneda94.Text = TxtMoneda94.Text + dgMaquina(8, i).Value
                    SumaNotaRoja1 = SumaNotaRoja1 + dgMaquina(8, i).Value
                    TxtMoneda95.Text = TxtMoneda95.Text + dgMaquina(11, i).Value
                    SumaNotaMarine1 = SumaNotaMarine1 + dgMaquina(11, i).Value
                    TxtMoneda96.Text = TxtMoneda96.Text + dgMaquina(14, i).Value
                    SumaNotaBancaria1 = SumaNotaBancaria1 + dgMaquina(14, i).Value
                    TxtMoneda97.Text = TxtMoneda97.Text + dgMaquina(17, i).Value
                    sumaSeparador1 = sumaSeparador1 + dgMaquina(17, i).Value
                    TxtMoneda98.Text = TxtMoneda98.Text + dgMaquina(20, i).Value
                    sumaTapa1 = sumaTapa1 + dgMaquina(20, i).Value
                    TxtMoneda99.Text = TxtMoneda99.Text + dgMaquina(23, i).Value
                    sumaPocillo1 = sumaPocillo1 + dgMaquina(23, i).Value
                    TxtMoneda100.Text = TxtMoneda100.Text + dgMaquina(26, i).Value
                    sumaCalentador = sumaCalentador + dgMaquina(26, i).Value
                    TxtMoneda101.Text = TxtMoneda101.Text + (Val(grCafe) * Val(dgMaquina(4, i).Value))
                    TxtMoneda102.Text = TxtMoneda102.Text + (Val(grCafe) * Val(dgMaquina(8, i).Value))
                    TxtMoneda103.Text = TxtMoneda103.Text + (Val(grCafe) * Val(dgMaquina(11, i).Value))
                    TxtMoneda104.Text = TxtMoneda104.Text + (Val(grCafe) * Val(dgMaquina(14, i).Value))
                    TxtMoneda105.Text = TxtMoneda105.Text + (Val(grCafe) * Val(dgMaquina(17, i).Value))
                    TxtMoneda106.Text = TxtMoneda106.Text + (Val(grCafe) * Val(dgMaquina(20, i).Value))
                    TxtMoneda107.Text = TxtMoneda107.Text + (Val(grCafe) * Val(dgMaquina(23, i).Value))
                    TxtMoneda108.Text = TxtMoneda108.Text + (Val(grCafe) * Val(dgMaquina(26, i).Value))

                    TxtMoneda109.Text = TxtMoneda109.Text + (Val(grCafe) * Val(dgMaquina(17, i).Value))
                    TxtMoneda110.Text = TxtMoneda110.Text + (Val(grCafe) * Val(dgMaquina(17, i).Value))
                ' Type "7" follows the same pattern in TxtMoneda111 through TxtMoneda128, with its
                ' own set of local sums.
                Case "7"
                    TxtMoneda111.Text = TxtMoneda111.Text + dgMaquina(4, i).Value
                    sumaAlcohol = sumaAlcohol + dgMaquina(4, i).Value
                    TxtMoneda112.Text = TxtMoneda112.Text + dgMaquina(8, i).Value
                    sumaAlcohol1 = sumaAlcohol1 + dgMaquina(8, i).Value
                    TxtMoneda113.Text = TxtMoneda113.Text + dgMaquina(11, i).Value
                    sumaFuelle = sumaFuelle + dgMaquina(11, i).Value
                    TxtMoneda114.Text = TxtMoneda114.Text + dgMaquina(14, i).Value
                    sumaBobina = sumaBobina + dgMaquina(14, i).Value
                    TxtMoneda115.Text = TxtMoneda115.Text + dgMaquina(17, i).Value
                    sumaAnular = sumaAnular + dgMaquina(17, i).Value
                    TxtMoneda116.Text = TxtMoneda116.Text + dgMaquina(20, i).Value
                    sumaImpresora = sumaImpresora + dgMaquina(20, i).Value
                    TxtMoneda117.Text = TxtMoneda117.Text + dgMaquina(23, i).Value
                    sumaCortina = sumaCortina + dgMaquina(23, i).Value
                    TxtMoneda118.Text = TxtMoneda118.Text + dgMaquina(26, i).Value
                    sumaAgitador = sumaAgitador + dgMaquina(26, i).Value
                    TxtMoneda119.Text = TxtMoneda119.Text + (Val(grCafe) * Val(dgMaquina(4, i).Value))
                    TxtMoneda120.Text = TxtMoneda120.Text + (Val(grCafe) * Val(dgMaquina(8, i).Value))
                    TxtMoneda121.Text = TxtMoneda121.Text + (Val(grCafe) * Val(dgMaquina(11, i).Value))
                    TxtMoneda122.Text = TxtMoneda122.Text + (Val(grCafe) * Val(dgMaquina(14, i).Value))
                    TxtMoneda123.Text = TxtMoneda123.Text + (Val(grCafe) * Val(dgMaquina(17, i).Value))
                    TxtMoneda124.Text = TxtMoneda124.Text + (Val(grCafe) * Val(dgMaquina(20, i).Value))
                    TxtMoneda125.Text = TxtMoneda125.Text + (Val(grCafe) * Val(dgMaquina(23, i).Value))
                    TxtMoneda126.Text = TxtMoneda126.Text + (Val(grCafe) * Val(dgMaquina(26, i).Value))

                    TxtMoneda127.Text = TxtMoneda127.Text + (Val(grCafe) * Val(dgMaquina(17, i).Value))
                    TxtMoneda128.Text = TxtMoneda128.Text + (Val(grCafe) * Val(dgMaquina(17, i).Value))
            End Select
            ' These copies run inside the row loop, so only the values written after the last row
            ' remain, and they cover every row.
            TxtMoneda32.Text = suma
            TxtMoneda33.Text = SumaNotaNegra
            TxtMoneda34.Text = SumaNotaRoja
            TxtMoneda36.Text = SumaNotaMarine
            TxtMoneda37.Text = SumaNotaBancaria
            TxtMoneda38.Text = sumaTapa
            TxtMoneda39.Text = sumaSeparador
            TxtMoneda40.Text = sumaPocillo
            TxtMoneda42.Text = SumaNotaNegra1
            TxtMoneda43.Text = SumaNotaRoja1
            TxtMoneda44.Text = SumaNotaMarine1
            TxtMoneda45.Text = SumaNotaBancaria1
            TxtMoneda46.Text = sumaSeparador1
            TxtMoneda47.Text = sumaPocillo1
            TxtMoneda48.Text = sumaTapa1
            TxtMoneda49.Text = sumaCalentador
            TxtMoneda53.Text = sumaAlcohol
            TxtMoneda54.Text = sumaAlcohol1
            TxtMoneda55.Text = sumaFuelle
            TxtMoneda56.Text = sumaBobina
            TxtMoneda57.Text = sumaAnular
            TxtMoneda58.Text = sumaCortina
            TxtMoneda59.Text = sumaImpresora
            TxtMoneda60.Text = sumaAgitador

        Next
        ' Only controls placed directly in GroupBox11 are checked. Any TxtMoneda left empty, such
        ' as one fed by an unassigned sum, is set to 0.
        For Each textboxes As Control In GroupBox11.Controls
            If TypeOf textboxes Is TxtMoneda.TxtMoneda Then
                If textboxes.Text = "" Then textboxes.Text = 0
            End If

        Next
        ' Called after every difference and total is final, so it sees the completed grid and
        ' boxes.
        MakeDataSetMaquina()
    End Sub

End Class
End Namespace

' Recomputes the machine grid dgMaquina on the Debitos form each time one of its cells is
' validated, and rebuilds the form's totals from it. For each row it works out eight column
' differences and finds the row's product code through two chained table lookups. It then adds
' those differences to one of three groups of text boxes and String accumulators, for product
' codes "8", "9" and "7". Each group also gets the differences multiplied by a per-row weight read
' through cmdText. MakeDataSetMaquina is called after all rows are processed.
Imports BD.Enlace
Imports System.Data.SqlClient
Imports Funcion.FuncionesCls
Imports Funcion.Funciones
Imports Funcion.FuncionesSql
Imports CrystalDecisions.CrystalReports.Engine
Imports CrystalDecisions.ReportSource
Imports CrystalDecisions.Shared
Imports Fecha.FechaCls
Imports System.Math
Namespace Stock
Partial Public Class Debitos
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Every validation walks all rows, so the totals are rebuilt from the whole grid each time,
    ''' not adjusted for the edited cell alone.
    ''' </summary>
    Private Sub dgMaquina_CellValidated(sender As Object, e As System.Windows.Forms.DataGridViewCellEventArgs) Handles dgMaquina.CellValidated

        TextBox34.Focus()
        limpiarP5()
        dgMaquina.Focus()

        ' Only contLotProd is Integer; importe through importe23 are all String, because As String
        ' applies to every name before it in the list. They start as Nothing. Under late binding,
        ' += adds numerically when the cell holds a number (Nothing + 50 gives "50", then "50" +
        ' 30 gives "80"), but appends when the cell holds a String.
        Dim contLotProd As Integer, importe, importe1, importe2, importe3, importe4, importe5, importe6, importe7, importe8, importe9, importe10, importe11, importe12, importe13, importe14, importe15, importe16, importe17, importe18, importe19, importe20, importe21, importe22, importe23 As String

        For contLotProd = 0 To dgMaquina.RowCount - 1

            ' Column 5 is filled only when its text is at most one character and equals 0. For
            ' example, 0 with column 2 = 150 and column 3 = 100 becomes 50, while any other entry
            ' is kept. ToString throws on a Nothing value, so every row needs a value in column 5.
            If dgMaquina.Item(5, contLotProd).Value.ToString.Length <= 1 Then
                If dgMaquina.Item(5, contLotProd).Value = 0 Then
                    dgMaquina.Item(5, contLotProd).Value = dgMaquina.Item(2, contLotProd).Value - dgMaquina.Item(3, contLotProd).Value
                End If
            End If
            ' Column 4 is always overwritten with column 2 minus column 3, unlike column 5, which
            ' keeps a non-zero entry.
            dgMaquina.Item(4, contLotProd).Value = dgMaquina.Item(2, contLotProd).Value - dgMaquina.Item(3, contLotProd).Value

            ' The same pattern repeats for seven more column pairs, each result placed right after
            ' its two sources (6−7 into 8, 9−10 into 11, up to 24−25 into 26). This gives eight
            ' differences per row, in columns 4, 8, 11, 14, 17, 20, 23 and 26.
            dgMaquina.Item(8, contLotProd).Value = dgMaquina.Item(6, contLotProd).Value - dgMaquina.Item(7, contLotProd).Value
            dgMaquina.Item(11, contLotProd).Value = dgMaquina.Item(9, contLotProd).Value - dgMaquina.Item(10, contLotProd).Value
            dgMaquina.Item(14, contLotProd).Value = dgMaquina.Item(12, contLotProd).Value - dgMaquina.Item(13, contLotProd).Value
            dgMaquina.Item(17, contLotProd).Value = dgMaquina.Item(15, contLotProd).Value - dgMaquina.Item(16, contLotProd).Value
            dgMaquina.Item(20, contLotProd).Value = dgMaquina.Item(18, contLotProd).Value - dgMaquina.Item(19, contLotProd).Value
            dgMaquina.Item(23, contLotProd).Value = dgMaquina.Item(21, contLotProd).Value - dgMaquina.Item(22, contLotProd).Value
            dgMaquina.Item(26, contLotProd).Value = dgMaquina.Item(24, contLotProd).Value - dgMaquina.Item(25, contLotProd).Value

            ' The first lookup, keyed by the machine number in column 0, returns a type code that
            ' the second lookup uses as its key to get the product code. Both lookups pass
            ' EmpCodigo. tipoCafe and grCafe are not declared here, so after the loop they hold
            ' the last row's values.
            tipoCafe = funcion.Descripcion_Tabla("TIPOMAQUINA", "MAQUINA", "NUMMAQUINA", dgMaquina.Item(0, contLotProd).Value, EmpCodigo)
            tipoCafe = funcion.Descripcion_Tabla("CODPRODUCTO", "TIPOMAQUINA", "CODTIPO", tipoCafe, EmpCodigo)
            ' grCafe is the column 1 value passed through cmdText with argument 1, and is the
            ' weight used in the Val products below.
            grCafe = funcion.cmdText(dgMaquina.Item(1, contLotProd).Value, 1)


            ' Rows whose product code is not "8", "9" or "7" still get their difference columns
            ' written but add to no total. The cases compare strings, so the lookup result must
            ' match exactly.
            Select Case tipoCafe
                Case "8"

                    ' Each TxtMoneda box here adds onto the text it already holds, so it starts
                    ' from whatever it contains after limpiarP5. importe to importe7 receive the
                    ' same eight differences in the same order.
                    TxtMoneda63.Text += dgMaquina.Item(4, contLotProd).Value
                    importe += dgMaquina.Item(4, contLotProd).Value
                    TxtMoneda64.Text += dgMaquina.Item(8, contLotProd).Value
                    importe1 += dgMaquina.Item(8, contLotProd).Value
                    TxtMoneda65.Text += dgMaquina.Item(11, contLotProd).Value
                    importe2 += dgMaquina.Item(11, contLotProd).Value

                    TxtMoneda78.Text += dgMaquina.Item(14, contLotProd).Value
                    importe3 += dgMaquina.Item(14, contLotProd).Value
                    TxtMoneda79.Text += dgMaquina.Item(17, contLotProd).Value
                    importe4 += dgMaquina.Item(17, contLotProd).Value
                    TxtMoneda80.Text += dgMaquina.Item(20, contLotProd).Value
                    importe5 += dgMaquina.Item(20, contLotProd).Value
                    TxtMoneda81.Text += dgMaquina.Item(23, contLotProd).Value
                    importe6 += dgMaquina.Item(23, contLotProd).Value
                    TxtMoneda82.Text += dgMaquina.Item(26, contLotProd).Value
                    importe7 += dgMaquina.Item(26, contLotProd).Value

                    ' Val turns both operands into Double, reading only a leading numeric part and
                    ' giving 0 otherwise. With grCafe "12" and column 4 = 50, the box gains 600; a
                    ' non-numeric grCafe makes every product 0.
                    TxtMoneda83.Text += Val(grCafe) * Val(dgMaquina.Item(4, contLotProd).Value)
                    TxtMoneda84.Text += Val(grCafe) * Val(dgMaquina.Item(8, contLotProd).Value)
                    TxtMoneda85.Text += Val(grCafe) * Val(dgMaquina.Item(11, contLotProd).Value)
                    TxtMoneda86.Text += Val(grCafe) * Val(dgMaquina.Item(14, contLotProd).Value)
                    TxtMoneda87.Text += Val(grCafe) * Val(dgMaquina.Item(17, contLotProd).Value)
                    TxtMoneda88.Text += Val(grCafe) * Val(dgMaquina.Item(20, contLotProd).Value)
                    TxtMoneda89.Text += Val(grCafe) * Val(dgMaquina.Item(23, contLotProd).Value)
                    TxtMoneda90.Text += Val(grCafe) * Val(dgMaquina.Item(26, contLotProd).Value)

                    ' TxtMoneda91 and TxtMoneda92 each receive the weighted column 17 difference
                    ' again, on top of TxtMoneda87.
                    TxtMoneda91.Text += Val(grCafe) * Val(dgMaquina.Item(17, contLotProd).Value)

                    TxtMoneda92.Text += Val(grCafe) * Val(dgMaquina.Item(17, contLotProd).Value)


                Case "9"

                    ' Code "9" follows the same layout as code "8", using boxes TxtMoneda93 to
                    ' TxtMoneda110 and accumulators importe8 to importe15.
                    TxtMoneda93.Text += dgMaquina.Item(4, contLotProd).Value
                    importe8 += dgMaquina.Item(4, contLotProd).Value
                    TxtMoneda94.Text += dgMaquina.Item(8, contLotProd).Value
                    importe9 += dgMaquina.Item(8, contLotProd).Value
                    TxtMoneda95.Text += dgMaquina.Item(11, contLotProd).Value
                    importe10 += dgMaquina.Item(11, contLotProd).Value
                    TxtMoneda96.Text += dgMaquina.Item(14, contLotProd).Value
                    importe11 += dgMaquina.Item(14, contLotProd).Value
                    TxtMoneda97.Text += dgMaquina.Item(17, contLotProd).Value
                    importe12 += dgMaquina.Item(17, contLotProd).Value
                    TxtMoneda98.Text += dgMaquina.Item(20, contLotProd).Value
                    importe13 += dgMaquina.Item(20, contLotProd).Value
                    TxtMoneda99.Text += dgMaquina.Item(23, contLotProd).Value
                    importe14 += dgMaquina.Item(23, contLotProd).Value
                    TxtMoneda100.Text += dgMaquina.Item(26, contLotProd).Value
                    importe15 += dgMaquina.Item(26, contLotProd).Value

                    TxtMoneda101.Text += Val(grCafe) * Val(dgMaquina.Item(4, contLotProd).Value)
                    TxtMoneda102.Text += Val(grCafe) * Val(dgMaquina.Item(8, contLotProd).Value)
                    TxtMoneda103.Text += Val(grCafe) * Val(dgMaquina.Item(11, contLotProd).Value)
                    TxtMoneda104.Text += Val(grCafe) * Val(dgMaquina.Item(14, contLotProd).Value)
                    TxtMoneda105.Text += Val(grCafe) * Val(dgMaquina.Item(17, contLotProd).Value)
                    TxtMoneda106.Text += Val(grCafe) * Val(dgMaquina.Item(20, contLotProd).Value)
                    TxtMoneda107.Text += Val(grCafe) * Val(dgMaquina.Item(23, contLotProd).Value)
                    TxtMoneda108.Text += Val(grCafe) * Val(dgMaquina.Item(26, contLotProd).Value)


                    ' TxtMoneda109 and TxtMoneda110 each repeat the weighted column 17 difference
                    ' already added to TxtMoneda105.
                    TxtMoneda109.Text += Val(grCafe) * Val(dgMaquina.Item(17, contLotProd).Value)

                    TxtMoneda110.Text += Val(grCafe) * Val(dgMaquina.Item(17, contLotProd).Value)

                Case "7"

                    ' Code "7" follows the same layout, using boxes TxtMoneda111 to TxtMoneda128
                    ' and accumulators importe16 to importe23.
                    TxtMoneda111.Text += dgMaquina.Item(4, contLotProd).Value
                    importe16 += dgMaquina.Item(4, contLotProd).Value
                    TxtMoneda112.Text += dgMaquina.Item(8, contLotProd).Value
                    importe17 += dgMaquina.Item(8, contLotProd).Value
                    TxtMoneda113.Text += dgMaquina.Item(11, contLotProd).Value
                    importe18 += dgMaquina.Item(11, contLotProd).Value
                    TxtMoneda114.Text += dgMaquina.Item(14, contLotProd).Value
                    importe19 += dgMaquina.Item(14, contLotProd).Value
                    TxtMoneda115.Text += dgMaquina.Item(17, contLotProd).Value
                    importe20 += dgMaquina.Item(17, contLotProd).Value
                    TxtMoneda116.Text += dgMaquina.Item(20, contLotProd).Value
                    importe21 += dgMaquina.Item(20, contLotProd).Value
                    TxtMoneda117.Text += dgMaquina.Item(23, contLotProd).Value
                    importe22 += dgMaquina.Item(23, contLotProd).Value
                    TxtMoneda118.Text += dgMaquina.Item(26, contLotProd).Value
                    importe23 += dgMaquina.Item(26, contLotProd).Value

                    TxtMoneda119.Text += Val(grCafe) * Val(dgMaquina.Item(4, contLotProd).Value)
                    TxtMoneda120.Text += Val(grCafe) * Val(dgMaquina.Item(8, contLotProd).Value)
                    TxtMoneda121.Text += Val(grCafe) * Val(dgMaquina.Item(11, contLotProd).Value)
                    TxtMoneda122.Text += Val(grCafe) * Val(dgMaquina.Item(14, contLotProd).Value)
                    TxtMoneda123.Text += Val(grCafe) * Val(dgMaquina.Item(17, contLotProd).Value)
                    TxtMoneda124.Text += Val(grCafe) * Val(dgMaquina.Item(20, contLotProd).Value)
                    TxtMoneda125.Text += Val(grCafe) * Val(dgMaquina.Item(23, contLotProd).Value)
                    TxtMoneda126.Text += Val(grCafe) * Val(dgMaquina.Item(26, contLotProd).Value)

                    TxtMoneda127.Text += Val(grCafe) * Val(dgMaquina.Item(17, contLotProd).Value)

                    TxtMoneda128.Text += Val(grCafe) * Val(dgMaquina.Item(17, contLotProd).Value)
            End Select

            ' These assignments run inside the loop after every row, so the boxes show partial
            ' sums until the last row is done. An accumulator that no row has matched is still
            ' Nothing, which leaves its box empty. TxtMoneda17 and TxtMoneda32 both show importe.
            TxtMoneda17.Text = importe
            TxtMoneda32.Text = importe
            TxtMoneda33.Text = importe1
            TxtMoneda34.Text = importe2
            TxtMoneda36.Text = importe3
            TxtMoneda37.Text = importe4
            TxtMoneda38.Text = importe5
            TxtMoneda39.Text = importe6
            TxtMoneda40.Text = importe7
            TxtMoneda41.Text = importe8
            ' TxtMoneda41 and TxtMoneda42 both show importe8; importe9 to importe15 follow in
            ' TxtMoneda43 to TxtMoneda49.
            TxtMoneda42.Text = importe8

            TxtMoneda43.Text = importe9
            TxtMoneda44.Text = importe10
            TxtMoneda45.Text = importe11
            TxtMoneda46.Text = importe12
            TxtMoneda47.Text = importe13
            TxtMoneda48.Text = importe14
            TxtMoneda49.Text = importe15
            ' TxtMoneda50 and TxtMoneda53 both show importe16; importe17 to importe23 fill
            ' TxtMoneda54 to TxtMoneda60.
            TxtMoneda50.Text = importe16
            TxtMoneda53.Text = importe16
            TxtMoneda54.Text = importe17
            TxtMoneda55.Text = importe18
            TxtMoneda56.Text = importe19
            TxtMoneda57.Text = importe20
            TxtMoneda58.Text = importe21
            TxtMoneda59.Text = importe22
            TxtMoneda60.Text = importe23

        Next

        ' MakeDataSetMaquina runs once, after every row's derived cells and all totals have been
        ' written.
        MakeDataSetMaquina()

    End Sub

End Class
End Namespace

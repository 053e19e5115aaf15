Imports System.Data.OleDb
Imports System.Data.SqlClient
Imports System.Globalization
Imports CrystalDecisions.CrystalReports.Engine
Imports CrystalDecisions.Shared

Namespace Stock
Partial Public Class Debitos
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Adds every machine row into the totals for product codes 8, 9 and 7. Nothing here
    ''' clears the boxes first, so each run adds onto the figures already shown.
    ''' </summary>
    Private Sub dgMaquinas_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles dgMaquinas.Validated
        ' The binding's row count covers every row, including rows scrolled out of view. With no
        ' data source or no rows this is -1 and the loop does not run.
        Dim FilaDetalle As Long = If(dgMaquinas.DataSource Is Nothing, -1, dgMaquinas.BindingContext(dgMaquinas.DataSource, dgMaquinas.DataMember).Count - 1)
        For y2 As Long = 0 To FilaDetalle
            ' The first lookup turns the machine number into its machine type. The second reuses
            ' tipoCafe as the key into TIPOMAQUINA to get the product code, so these two calls
            ' must stay in this order.
            tipoCafe = funcion.Descripcion_Tabla("TIPOMAQUINA", "MAQUINA", "NUMMAQUINA", dgMaquinas.Item(y2, 0), EmpCodigo)
            tipoCafe = funcion.Descripcion_Tabla("CODPRODUCTO", "TIPOMAQUINA", "CODTIPO", tipoCafe, EmpCodigo)
            ' Formatting with the invariant culture keeps a dot as the decimal separator in the
            ' SQL text. For example, 12.5 becomes "12.5" and not "12,5" under a comma-decimal
            ' locale.
            Dim codMaquina As String = Convert.ToDecimal(dgMaquinas.Item(y2, 1)).ToString(CultureInfo.InvariantCulture)
            ' grCafe is refreshed for every row, even when the product code matches none of the
            ' cases below.
            grCafe = funcion.Insertar("SELECT RTRIM(CANTIDAD) AS DESCRIPCION FROM MAQUINADETALLE WHERE CODMAQUINA = " & codMaquina & " AND CODLINEA = '1' ")
            ' Other codes add nothing. Each case fills 18 boxes in the same pattern, so a change
            ' to one block usually has to be repeated in the other two.
            Select Case tipoCafe
                Case "8"
                    ' Raw readings from columns 4, 8, 11, 14, 17, 20, 23 and 26 go into the first
                    ' eight boxes of the block.
                    TxtMoneda63.Text += dgMaquinas.Item(y2, 4)
                    TxtMoneda64.Text += dgMaquinas.Item(y2, 8)
                    TxtMoneda65.Text += dgMaquinas.Item(y2, 11)

                    TxtMoneda78.Text += dgMaquinas.Item(y2, 14)
                    TxtMoneda79.Text += dgMaquinas.Item(y2, 17)
                    TxtMoneda80.Text += dgMaquinas.Item(y2, 20)
                    TxtMoneda81.Text += dgMaquinas.Item(y2, 23)
                    TxtMoneda82.Text += dgMaquinas.Item(y2, 26)

                    ' The same eight columns are added again, scaled by grCafe. With grCafe 7 and
                    ' a column 4 value of 10, this adds 70.
                    TxtMoneda83.Text += grCafe * dgMaquinas.Item(y2, 4)
                    TxtMoneda84.Text += grCafe * dgMaquinas.Item(y2, 8)
                    TxtMoneda85.Text += grCafe * dgMaquinas.Item(y2, 11)

                    TxtMoneda86.Text += grCafe * dgMaquinas.Item(y2, 14)
                    TxtMoneda87.Text += grCafe * dgMaquinas.Item(y2, 17)
                    TxtMoneda88.Text += grCafe * dgMaquinas.Item(y2, 20)
                    TxtMoneda89.Text += grCafe * dgMaquinas.Item(y2, 23)
                    TxtMoneda90.Text += grCafe * dgMaquinas.Item(y2, 26)

                    ' Column 17 scaled by grCafe also feeds these two boxes, so one reading
                    ' reaches three scaled boxes.
                    TxtMoneda91.Text += grCafe * dgMaquinas.Item(y2, 17)
                    TxtMoneda92.Text += grCafe * dgMaquinas.Item(y2, 17)
                Case "9"
                    ' This uses the same layout as code 8, written to TxtMoneda93 through
                    ' TxtMoneda110.
                    TxtMoneda93.Text += dgMaquinas.Item(y2, 4)
                    TxtMoneda94.Text += dgMaquinas.Item(y2, 8)
                    TxtMoneda95.Text += dgMaquinas.Item(y2, 11)

                    TxtMoneda96.Text += dgMaquinas.Item(y2, 14)
                    TxtMoneda97.Text += dgMaquinas.Item(y2, 17)
                    TxtMoneda98.Text += dgMaquinas.Item(y2, 20)
                    TxtMoneda99.Text += dgMaquinas.Item(y2, 23)
                    TxtMoneda100.Text += dgMaquinas.Item(y2, 26)

                    TxtMoneda101.Text += grCafe * dgMaquinas.Item(y2, 4)
                    TxtMoneda102.Text += grCafe * dgMaquinas.Item(y2, 8)
                    TxtMoneda103.Text += grCafe * dgMaquinas.Item(y2, 11)

                    TxtMoneda104.Text += grCafe * dgMaquinas.Item(y2, 14)
                    TxtMoneda105.Text += grCafe * dgMaquinas.Item(y2, 17)
                    TxtMoneda106.Text += grCafe * dgMaquinas.Item(y2, 20)
                    TxtMoneda107.Text += grCafe * dgMaquinas.Item(y2, 23)
                    TxtMoneda108.Text += grCafe * dgMaquinas.Item(y2, 26)

                    TxtMoneda109.Text += grCafe * dgMaquinas.Item(y2, 17)
                    TxtMoneda110.Text += grCafe * dgMaquinas.Item(y2, 17)
                Case "7"
                    ' This uses the same layout again, written to TxtMoneda111 through
                    ' TxtMoneda128.
                    TxtMoneda111.Text += dgMaquinas.Item(y2, 4)
                    TxtMoneda112.Text += dgMaquinas.Item(y2, 8)
                    TxtMoneda113.Text += dgMaquinas.Item(y2, 11)

                    TxtMoneda114.Text += dgMaquinas.Item(y2, 14)
                    TxtMoneda115.Text += dgMaquinas.Item(y2, 17)
                    TxtMoneda116.Text += dgMaquinas.Item(y2, 20)
                    TxtMoneda117.Text += dgMaquinas.Item(y2, 23)
                    TxtMoneda118.Text += dgMaquinas.Item(y2, 26)

                    TxtMoneda119.Text += grCafe * dgMaquinas.Item(y2, 4)
                    TxtMoneda120.Text += grCafe * dgMaquinas.Item(y2, 8)
                    TxtMoneda121.Text += grCafe * dgMaquinas.Item(y2, 11)

                    TxtMoneda122.Text += grCafe * dgMaquinas.Item(y2, 14)
                    TxtMoneda123.Text += grCafe * dgMaquinas.Item(y2, 17)
                    TxtMoneda124.Text += grCafe * dgMaquinas.Item(y2, 20)
                    TxtMoneda125.Text += grCafe * dgMaquinas.Item(y2, 23)
                    TxtMoneda126.Text += grCafe * dgMaquinas.Item(y2, 26)

                    TxtMoneda127.Text += grCafe * dgMaquinas.Item(y2, 17)
                    TxtMoneda128.Text += grCafe * dgMaquinas.Item(y2, 17)
            End Select
        Next
    End Sub

    Private Sub dgMaquinas_Navigate(ByVal sender As Object, ByVal ne As System.Windows.Forms.NavigateEventArgs) Handles dgMaquinas.Navigate
        ' Moving through the grid reruns the whole summation. Nothing is passed for both
        ' arguments, which the handler never reads.
        dgMaquinas_Validated(Nothing, Nothing)
    End Sub

End Class
End Namespace

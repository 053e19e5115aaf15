Imports System.Windows.Forms
Imports CrystalDecisions.CrystalReports.Engine

Namespace Stock
Partial Public Class PedidoResposicion
    Inherits System.Windows.Forms.Form

    Private Sub CargarSaldo()
        codestadisticosaldo = Principal.funcion.ExecuteScalar("SELECT ISNULL(MAX(CODESTADISTICO),0) from ESTADISTICO where CODESTADISTICO not in (" & TextBox1.Tag & ") and CODPROVEEDOR = " & TextBox6.Tag & " AND TIPOPROVEEDOR = " & tipoproveedor & " ")
        If Val(codestadisticosaldo) > 0 Then
            dtSaldo = New DataTable
            dtSaldo.Clear()
            dtSaldo = SentEstadistico.DsRecorrerSaldo(TextBox3.Tag, codestadisticosaldo)
            Dim i As Integer = 0
            For i = 0 To dtSaldo.Rows.Count - 1
                TxtMoneda57.Text = CDec(dtSaldo.Rows(i)("1"))
                TxtMoneda56.Text = CDec(dtSaldo.Rows(i)("2"))
                TxtMoneda55.Text = CDec(dtSaldo.Rows(i)("3"))
                TxtMoneda54.Text = CDec(dtSaldo.Rows(i)("4"))
                TxtMoneda53.Text = CDec(dtSaldo.Rows(i)("5"))
                TxtMoneda52.Text = CDec(dtSaldo.Rows(i)("6"))
                TxtMoneda51.Text = CDec(dtSaldo.Rows(i)("7"))
                TxtMoneda50.Text = CDec(dtSaldo.Rows(i)("8"))
                TxtMoneda49.Text = CDec(dtSaldo.Rows(i)("9"))
                TxtMoneda48.Text = CDec(dtSaldo.Rows(i)("10"))
                TxtMoneda47.Text = CDec(dtSaldo.Rows(i)("31"))
                TxtMoneda46.Text = CDec(dtSaldo.Rows(i)("32"))
                TxtMoneda58.Text = CDec(dtSaldo.Rows(i)("34"))
                saldoacumulado = CDec(dtSaldo.Rows(i)("1")) + CDec(dtSaldo.Rows(i)("2")) + CDec(dtSaldo.Rows(i)("3")) + CDec(dtSaldo.Rows(i)("4")) + CDec(dtSaldo.Rows(i)("5")) + CDec(dtSaldo.Rows(i)("6")) + CDec(dtSaldo.Rows(i)("7")) + CDec(dtSaldo.Rows(i)("8")) + CDec(dtSaldo.Rows(i)("9")) + CDec(dtSaldo.Rows(i)("10")) + CDec(dtSaldo.Rows(i)("31")) + CDec(dtSaldo.Rows(i)("32")) + CDec(dtSaldo.Rows(i)("34"))
                TxtMoneda45.Text = CDec(saldoacumulado)
                TxtMoneda57.TextoSQL(TxtMoneda57.Text)
                TxtMoneda56.TextoSQL(TxtMoneda56.Text)
                TxtMoneda55.TextoSQL(TxtMoneda55.Text)
                TxtMoneda54.TextoSQL(TxtMoneda54.Text)
                TxtMoneda53.TextoSQL(TxtMoneda53.Text)
                TxtMoneda52.TextoSQL(TxtMoneda52.Text)
                TxtMoneda51.TextoSQL(TxtMoneda51.Text)
                TxtMoneda50.TextoSQL(TxtMoneda50.Text)
                TxtMoneda49.TextoSQL(TxtMoneda49.Text)
                TxtMoneda48.TextoSQL(TxtMoneda48.Text)
                TxtMoneda47.TextoSQL(TxtMoneda47.Text)
                TxtMoneda46.TextoSQL(TxtMoneda46.Text)
                TxtMoneda45.TextoSQL(TxtMoneda45.Text)
                TxtMoneda58.TextoSQL(TxtMoneda58.Text)
            Next
        Else

            TxtMoneda57.Text = 0
            TxtMoneda56.Text = 0
            TxtMoneda55.Text = 0
            TxtMoneda54.Text = 0
            TxtMoneda53.Text = 0
            TxtMoneda52.Text = 0
            TxtMoneda51.Text = 0
            TxtMoneda50.Text = 0
            TxtMoneda49.Text = 0
            TxtMoneda48.Text = 0
            TxtMoneda47.Text = 0
            TxtMoneda46.Text = 0
            TxtMoneda45.Text = 0
            TxtMoneda58.Text = 0
            TxtMoneda58.TextoSQL(TxtMoneda58.Text)
            TxtMoneda57.TextoSQL(TxtMoneda57.Text)
            TxtMoneda56.TextoSQL(TxtMoneda56.Text)
            TxtMoneda55.TextoSQL(TxtMoneda55.Text)
            TxtMoneda54.TextoSQL(TxtMoneda54.Text)
            TxtMoneda53.TextoSQL(TxtMoneda53.Text)
            TxtMoneda52.TextoSQL(TxtMoneda52.Text)
            TxtMoneda51.TextoSQL(TxtMoneda51.Text)
            TxtMoneda50.TextoSQL(TxtMoneda50.Text)
            TxtMoneda49.TextoSQL(TxtMoneda49.Text)
            TxtMoneda48.TextoSQL(TxtMoneda48.Text)
            TxtMoneda47.TextoSQL(TxtMoneda47.Text)
            TxtMoneda46.TextoSQL(TxtMoneda46.Text)
            TxtMoneda45.TextoSQL(TxtMoneda45.Text)
        End If

    End Sub

    Private Sub TxtMoneda16_Validated(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtMoneda16.Validated
        If TxtMoneda16.Text = "" OrElse CDbl(TxtMoneda16.Text) = 0 Then
            CheckBox5.Checked = False
        End If

    End Sub

    Private Sub SumarCantidades()
        sumacantidades = Val(Me.TxtMoneda4.Text) + Val(Me.TxtMoneda5.Text) + Val(Me.TxtMoneda6.Text) + Val(Me.TxtMoneda7.Text) + Val(Me.TxtMoneda8.Text) + Val(Me.TxtMoneda9.Text) + Val(Me.TxtMoneda10.Text) + Val(Me.TxtMoneda11.Text) + Val(Me.TxtMoneda12.Text) + Val(Me.TxtMoneda13.Text) + Val(Me.TxtMoneda14.Text) + Val(Me.TxtMoneda15.Text) + Val(Me.TxtMoneda61.Text)
    End Sub

    Private Sub TxtMoneda52_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtMoneda52.TextChanged

    End Sub

    Private Sub TxtMoneda53_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtMoneda53.TextChanged

    End Sub

    Private Sub TxtMoneda54_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtMoneda54.TextChanged

    End Sub

    Private Sub TxtMoneda55_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtMoneda55.TextChanged

    End Sub

    Private Sub TxtMoneda56_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtMoneda56.TextChanged

    End Sub

    Private Sub Label31_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Label31.Click

    End Sub

    Private Sub TxtMoneda45_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtMoneda45.TextChanged

    End Sub

    Private Sub TxtMoneda57_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtMoneda57.TextChanged

    End Sub

    Private Sub TxtMoneda46_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtMoneda46.TextChanged

    End Sub

    Private Sub TxtMoneda47_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtMoneda47.TextChanged

    End Sub

    Private Sub TxtMoneda48_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtMoneda48.TextChanged

    End Sub

    Private Sub TxtMoneda49_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtMoneda49.TextChanged

    End Sub

    Private Sub TxtMoneda50_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtMoneda50.TextChanged

    End Sub

    Private Sub TxtMoneda51_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtMoneda51.TextChanged

    End Sub

    Private Sub TxtMoneda16_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtMoneda16.GotFocus
        sumacantidades = 0
        SumarCantidades()
        TxtMoneda16.Text = sumacantidades
    End Sub

    Private Sub TxtMoneda4_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtMoneda4.GotFocus
        sumacantidades = 0
        SumarCantidades()
        TxtMoneda16.Text = sumacantidades
    End Sub

    Private Sub TxtMoneda5_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtMoneda5.TextChanged

    End Sub

    Private Sub TxtMoneda5_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtMoneda5.GotFocus
        sumacantidades = 0
        SumarCantidades()
        TxtMoneda16.Text = sumacantidades
    End Sub

    Private Sub TxtMoneda6_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtMoneda6.TextChanged

    End Sub

    Private Sub TxtMoneda6_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtMoneda6.GotFocus
        sumacantidades = 0
        SumarCantidades()
        TxtMoneda16.Text = sumacantidades
    End Sub

    Private Sub TxtMoneda7_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtMoneda7.GotFocus
        sumacantidades = 0
        SumarCantidades()
        TxtMoneda16.Text = sumacantidades
    End Sub

    Private Sub TxtMoneda8_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtMoneda8.GotFocus
        sumacantidades = 0
        SumarCantidades()
        TxtMoneda16.Text = sumacantidades
    End Sub

    Private Sub TxtMoneda9_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtMoneda9.GotFocus
        sumacantidades = 0
        SumarCantidades()
        TxtMoneda16.Text = sumacantidades
    End Sub

    Private Sub TxtMoneda10_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtMoneda10.GotFocus
        sumacantidades = 0
        SumarCantidades()
        TxtMoneda16.Text = sumacantidades
    End Sub

    Private Sub TxtMoneda11_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtMoneda11.GotFocus
        sumacantidades = 0
        SumarCantidades()
        TxtMoneda16.Text = sumacantidades
    End Sub

    Private Sub TxtMoneda12_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtMoneda12.GotFocus
        sumacantidades = 0
        SumarCantidades()
        TxtMoneda16.Text = sumacantidades
    End Sub

    Private Sub TxtMoneda13_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtMoneda13.GotFocus
        sumacantidades = 0
        SumarCantidades()
        TxtMoneda16.Text = sumacantidades
    End Sub

    Private Sub TxtMoneda14_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtMoneda14.GotFocus
        sumacantidades = 0
        SumarCantidades()
        TxtMoneda16.Text = sumacantidades
    End Sub


    Private Sub TxtMoneda15_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtMoneda15.GotFocus
        sumacantidades = 0
        SumarCantidades()
        TxtMoneda16.Text = sumacantidades
    End Sub

    Private Sub TxtMoneda4_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtMoneda4.LostFocus
        If TxtMoneda4.Text = "" Then TxtMoneda4.Text = 0
    End Sub

    Private Sub TxtMoneda5_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtMoneda5.LostFocus
        If TxtMoneda5.Text = "" Then TxtMoneda5.Text = 0
    End Sub

    Private Sub TxtMoneda6_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtMoneda6.LostFocus
        If TxtMoneda6.Text = "" Then TxtMoneda6.Text = 0
    End Sub

    Private Sub TxtMoneda7_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtMoneda7.LostFocus
        If TxtMoneda7.Text = "" Then TxtMoneda7.Text = 0
    End Sub

    Private Sub TxtMoneda8_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtMoneda8.LostFocus
        If TxtMoneda8.Text = "" Then TxtMoneda8.Text = 0
    End Sub

    Private Sub TxtMoneda9_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtMoneda9.LostFocus
        If TxtMoneda9.Text = "" Then TxtMoneda9.Text = 0
    End Sub

    Private Sub TxtMoneda10_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtMoneda10.LostFocus
        If TxtMoneda10.Text = "" Then TxtMoneda10.Text = 0
    End Sub

    Private Sub TxtMoneda11_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtMoneda11.LostFocus
        If TxtMoneda11.Text = "" Then TxtMoneda11.Text = 0
    End Sub

    Private Sub TxtMoneda12_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtMoneda12.LostFocus
        If TxtMoneda12.Text = "" Then TxtMoneda12.Text = 0
    End Sub

    Private Sub TxtMoneda13_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtMoneda13.LostFocus
        If TxtMoneda13.Text = "" Then TxtMoneda13.Text = 0
    End Sub

    Private Sub TxtMoneda14_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtMoneda14.LostFocus
        If TxtMoneda14.Text = "" Then TxtMoneda14.Text = 0
    End Sub

    Private Sub TxtMoneda15_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtMoneda15.LostFocus
        If TxtMoneda15.Text = "" Then TxtMoneda15.Text = 0
    End Sub

    Private Sub TxtMoneda61_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtMoneda61.TextChanged

    End Sub

    Private Sub TxtMoneda61_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtMoneda61.LostFocus
        If TxtMoneda61.Text = "" Then TxtMoneda61.Text = 0
    End Sub

    Private Sub TxtMoneda61_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda61.KeyPress
        Dim res As Short, letra
        res = Asc(e.KeyChar)
        letra = "abcdefghijklmnñopqrstuvwxyzABCDEFGHIJKLMNÑOPQRSTUVWXYZáéíóúÁÉÍÓÚ/&#@0123456789*" & Chr(8) & Chr(13) & Chr(32)
        If InStr(letra, Chr(res)) = 0 Then
            res = 0
        Else
            If res = 13 Then TxtMoneda16.Focus()
        End If
        If res = 0 Then e.Handled = True
    End Sub


    Private Sub TxtMoneda61_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtMoneda61.GotFocus
        sumacantidades = 0
        SumarCantidades()
        TxtMoneda16.Text = sumacantidades
    End Sub

    Private Sub TxtMoneda61_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtMoneda61.KeyDown
        Select Case e.KeyCode

            Case Keys.Up
                TxtMoneda16.Focus()

            Case Keys.Down
                TxtMoneda15.Focus()

        End Select
    End Sub

    Private Sub Label32_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Label32.Click

    End Sub

    Private Sub Label23_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Label23.Click

    End Sub

    Private Sub TxtMoneda60_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtMoneda60.TextChanged

    End Sub

    Private Sub Label9_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Label9.Click

    End Sub


End Class
End Namespace

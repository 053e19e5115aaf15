' Handles Enter-key navigation across a form's numeric text boxes and totals their contents into
' quantity fields of the class. In most handlers, pressing Enter first calls Cargar_DetVentasCopia
' and then moves focus to a fixed next box, so that routine runs again each time a field is
' confirmed. The handlers for TxtMoneda51 and TxtMoneda31 move focus without calling it.
' Cantidades reads pairs of boxes, strips dot separators, parses them with Val and stores the
' sums. It also copies five single boxes into separate fields.
Namespace Stock
Partial Public Class Debitos2
    Inherits System.Windows.Forms.Form

    Private Sub TxtMoneda68_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda68.KeyPress
        ' Asc gives the character code, and 13 is Enter. The same two-step pattern repeats in
        ' every handler below. KeyAscii is never reassigned, so the final line sets e.Handled only
        ' when the typed character itself has code 0. The Enter key is therefore never suppressed.
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If KeyAscii = 13 Then
            Call Cargar_DetVentasCopia()
            TxtMoneda62.Focus()
        End If
        If KeyAscii = 0 Then e.Handled = True
    End Sub
    Private Sub TxtMoneda69_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda69.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If KeyAscii = 13 Then
            Call Cargar_DetVentasCopia()
            TxtMoneda51.Focus()
        End If
        If KeyAscii = 0 Then e.Handled = True
    End Sub
    ''' <summary>
    ''' Together with the handlers above, this one forms a chain. Enter in TxtMoneda151 leads to
    ''' TxtMoneda68, then to TxtMoneda62, while TxtMoneda69 leads to TxtMoneda51.
    ''' </summary>
    Private Sub TxtMoneda151_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda151.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If KeyAscii = 13 Then
            Call Cargar_DetVentasCopia()
            TxtMoneda68.Focus()
        End If
        If KeyAscii = 0 Then e.Handled = True
    End Sub
    ''' <summary>
    ''' Focus skips ahead to TxtMoneda178, the box that Cantidades adds to TxtMoneda33 for cLargoN.
    ''' TxtMoneda17 is itself the second addend of cCortoN. The handlers for TxtMoneda41 and
    ''' TxtMoneda50 jump to 164 and 171 in the same way.
    ''' </summary>
    Private Sub TxtMoneda17_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda17.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))

        If KeyAscii = 13 Then
            Call Cargar_DetVentasCopia()
            TxtMoneda178.Focus()
        End If
        If KeyAscii = 0 Then e.Handled = True
    End Sub
    Private Sub TxtMoneda41_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda41.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))

        If KeyAscii = 13 Then
            Call Cargar_DetVentasCopia()
            TxtMoneda164.Focus()
        End If
        If KeyAscii = 0 Then e.Handled = True
    End Sub
    Private Sub TxtMoneda50_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda50.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))

        If KeyAscii = 13 Then
            Call Cargar_DetVentasCopia()
            TxtMoneda171.Focus()
        End If
        If KeyAscii = 0 Then e.Handled = True
    End Sub
    Private Sub TxtMoneda154_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda154.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))

        If KeyAscii = 13 Then
            Call Cargar_DetVentasCopia()

            ' With OrElse, an empty box short-circuits before the string is compared with 0.
            ' Evaluating "" <= 0 would raise a conversion error, and any non-numeric text still
            ' can. For example, empty or "0" sends focus to TxtMoneda61, while "5" skips it and
            ' goes straight to TxtMoneda156.
            If TxtMoneda154.Text = "" OrElse TxtMoneda154.Text <= 0 Then
                TxtMoneda61.Focus()
            Else
                TxtMoneda156.Focus()
            End If

        End If
        If KeyAscii = 0 Then e.Handled = True
    End Sub
    Private Sub TxtMoneda61_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda61.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))

        If KeyAscii = 13 Then
            Call Cargar_DetVentasCopia()
            TxtMoneda156.Focus()
        End If
        If KeyAscii = 0 Then e.Handled = True
    End Sub
    ''' <summary>
    ''' This handler has no Handles clause, so it responds only if it is attached with AddHandler.
    ''' When it runs, it behaves like the TxtMoneda61 handler.
    ''' </summary>
    Private Sub ComboBox1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)

        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))

        If KeyAscii = 13 Then
            Call Cargar_DetVentasCopia()
            TxtMoneda156.Focus()
        End If
        If KeyAscii = 0 Then e.Handled = True
    End Sub
    ''' <summary>
    ''' The main chain runs from TxtMoneda156 to 179, 181 and finally 66. TxtMoneda155, 157, 180 and
    ''' 182 each join that chain one step ahead, at 156, 179, 181 and 66 respectively.
    ''' </summary>
    Private Sub TxtMoneda156_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda156.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))

        If KeyAscii = 13 Then
            Call Cargar_DetVentasCopia()
            TxtMoneda179.Focus()
        End If
        If KeyAscii = 0 Then e.Handled = True
    End Sub
    Private Sub TxtMoneda179_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda179.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))

        If KeyAscii = 13 Then
            Call Cargar_DetVentasCopia()
            TxtMoneda181.Focus()
        End If
        If KeyAscii = 0 Then e.Handled = True
    End Sub
    Private Sub TxtMoneda181_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda181.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))

        If KeyAscii = 13 Then
            Call Cargar_DetVentasCopia()
            TxtMoneda66.Focus()
        End If
        If KeyAscii = 0 Then e.Handled = True
    End Sub
    Private Sub TxtMoneda155_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda155.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))

        If KeyAscii = 13 Then
            Call Cargar_DetVentasCopia()
            TxtMoneda156.Focus()
        End If
        If KeyAscii = 0 Then e.Handled = True
    End Sub
    Private Sub TxtMoneda157_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda157.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))

        If KeyAscii = 13 Then
            Call Cargar_DetVentasCopia()
            TxtMoneda179.Focus()
        End If
        If KeyAscii = 0 Then e.Handled = True
    End Sub
    Private Sub TxtMoneda180_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda180.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))

        If KeyAscii = 13 Then
            Call Cargar_DetVentasCopia()
            TxtMoneda181.Focus()
        End If
        If KeyAscii = 0 Then e.Handled = True
    End Sub
    Private Sub TxtMoneda182_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda182.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If KeyAscii = 13 Then
            Call Cargar_DetVentasCopia()
            TxtMoneda66.Focus()
        End If
        If KeyAscii = 0 Then e.Handled = True
    End Sub

    Private Sub TxtMoneda51_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda51.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))

        If KeyAscii = 13 Then
            ' Focus lands on TxtMoneda52 first and is then moved again by the radio buttons.
            ' RadioButton2 sends it to Fecha2 and RadioButton1 sends it to cmdGrabar. If neither
            ' is checked, focus stays on TxtMoneda52.
            TxtMoneda52.Focus()

            If RadioButton2.Checked = True Then

                Fecha2.Focus()

            ElseIf RadioButton1.Checked = True Then

                cmdGrabar.Focus()

            End If

        End If
        If KeyAscii = 0 Then e.Handled = True
    End Sub
    Private Sub TxtMoneda31_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda31.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))

        If KeyAscii = 13 Then
            ' The box refocuses itself on Enter, so the caret never leaves TxtMoneda31.
            TxtMoneda31.Focus()
        End If
        If KeyAscii = 0 Then e.Handled = True
    End Sub


    Sub Cantidades()
        ' Val always reads "." as a decimal point and stops at the first character it cannot
        ' parse. Removing the dots lets "1.250" count as 1250 instead of 1.25, and an empty box
        ' counts as 0. A comma is not stripped, so "2,5" reads as 2. Each line adds a box from the
        ' 32–60 group to a partner from the 158–178 group.
        cCortoN = Val(TxtMoneda32.Text.Replace(".", "")) + Val(TxtMoneda17.Text.Replace(".", ""))
        cCortoB = Val(TxtMoneda41.Text.Replace(".", "")) + Val(TxtMoneda42.Text.Replace(".", ""))
        cCortoG = Val(TxtMoneda50.Text.Replace(".", "")) + Val(TxtMoneda53.Text.Replace(".", ""))
        cLargoN = Val(TxtMoneda33.Text.Replace(".", "")) + Val(TxtMoneda178.Text.Replace(".", ""))
        cLargoB = Val(TxtMoneda43.Text.Replace(".", "")) + Val(TxtMoneda164.Text.Replace(".", ""))
        cLargoG = Val(TxtMoneda54.Text.Replace(".", "")) + Val(TxtMoneda171.Text.Replace(".", ""))
        cCortadoN = Val(TxtMoneda34.Text.Replace(".", "")) + Val(TxtMoneda177.Text.Replace(".", ""))
        cCortadoB = Val(TxtMoneda44.Text.Replace(".", "")) + Val(TxtMoneda163.Text.Replace(".", ""))
        cCortadoG = Val(TxtMoneda55.Text.Replace(".", "")) + Val(TxtMoneda170.Text.Replace(".", ""))
        cCLN = Val(TxtMoneda36.Text.Replace(".", "")) + Val(TxtMoneda176.Text.Replace(".", ""))
        cCLB = Val(TxtMoneda45.Text.Replace(".", "")) + Val(TxtMoneda162.Text.Replace(".", ""))
        cCLG = Val(TxtMoneda56.Text.Replace(".", "")) + Val(TxtMoneda169.Text.Replace(".", ""))
        cCapuN = Val(TxtMoneda37.Text.Replace(".", "")) + Val(TxtMoneda175.Text.Replace(".", ""))
        cCapuB = Val(TxtMoneda46.Text.Replace(".", "")) + Val(TxtMoneda161.Text.Replace(".", ""))
        cCapuG = Val(TxtMoneda57.Text.Replace(".", "")) + Val(TxtMoneda168.Text.Replace(".", ""))
        cLecheN = Val(TxtMoneda38.Text.Replace(".", "")) + Val(TxtMoneda174.Text.Replace(".", ""))
        cLecheB = Val(TxtMoneda47.Text.Replace(".", "")) + Val(TxtMoneda160.Text.Replace(".", ""))
        cLecheG = Val(TxtMoneda58.Text.Replace(".", "")) + Val(TxtMoneda167.Text.Replace(".", ""))
        cChocoN = Val(TxtMoneda39.Text.Replace(".", "")) + Val(TxtMoneda172.Text.Replace(".", ""))
        cChocoB = Val(TxtMoneda48.Text.Replace(".", "")) + Val(TxtMoneda158.Text.Replace(".", ""))
        cChocoG = Val(TxtMoneda59.Text.Replace(".", "")) + Val(TxtMoneda165.Text.Replace(".", ""))
        cCocidoN = Val(TxtMoneda40.Text.Replace(".", "")) + Val(TxtMoneda173.Text.Replace(".", ""))
        cCocidoB = Val(TxtMoneda49.Text.Replace(".", "")) + Val(TxtMoneda159.Text.Replace(".", ""))
        cCocidoG = Val(TxtMoneda60.Text.Replace(".", "")) + Val(TxtMoneda166.Text.Replace(".", ""))

        ' These five totals each come from a single box, namely TxtMoneda154, 61, 156, 179 and
        ' 181. They are the same boxes the Enter chain visits after TxtMoneda154.
        cCafeNAg = Val(TxtMoneda154.Text.Replace(".", ""))
        cCafeGAg = Val(TxtMoneda61.Text.Replace(".", ""))
        cLecheAg = Val(TxtMoneda156.Text.Replace(".", ""))
        cChocoAg = Val(TxtMoneda179.Text.Replace(".", ""))
        cCocidoAg = Val(TxtMoneda181.Text.Replace(".", ""))

    End Sub
End Class
End Namespace

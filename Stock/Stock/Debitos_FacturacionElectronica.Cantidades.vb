' Handles the Enter key in a set of numeric text boxes on the form, and sums their contents into
' class-level counters. Each handler follows the same pattern: on Enter it calls
' Cargar_DetVentasCopia and then moves focus to the next field in a fixed chain, so the user can
' enter quantities without the mouse. The chains end at TxtMoneda51, TxtMoneda62, TxtMoneda66,
' TxtMoneda178, TxtMoneda164 or TxtMoneda171. Cantidades reads the current text of the boxes each
' time it is called, so its counters only reflect what was typed before the call.
Namespace Stock
Partial Public Class Debitos_FacturacionElectronica
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Enter refreshes through Cargar_DetVentasCopia before moving focus, so the refresh sees the
    ''' value just typed. This handler, TxtMoneda69's and TxtMoneda151's then TxtMoneda68's form the
    ''' chains 67→69→51 and 151→68→62.
    ''' </summary>
    Private Sub TxtMoneda67_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda67.KeyPress
        ' Asc returns the character code, so 13 is Enter (carriage return).
        Dim KeyAscii As Short = Asc(e.KeyChar)
        If KeyAscii = 13 Then
            Cargar_DetVentasCopia()
            TxtMoneda69.Focus()
        End If
        ' Only the NUL character (code 0) is swallowed here. Every other key, including digits and
        ' Enter, still reaches the text box.
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TxtMoneda68_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda68.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        If KeyAscii = 13 Then
            Cargar_DetVentasCopia()
            TxtMoneda62.Focus()
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' This is the last step of the 67→69 chain. TxtMoneda51 continues without a refresh call.
    ''' </summary>
    Private Sub TxtMoneda69_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda69.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        If KeyAscii = 13 Then
            Cargar_DetVentasCopia()
            TxtMoneda51.Focus()
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TxtMoneda151_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda151.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        If KeyAscii = 13 Then
            Cargar_DetVentasCopia()
            TxtMoneda68.Focus()
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' TxtMoneda17 is summed with TxtMoneda32 into cCortoN, and focus jumps to TxtMoneda178, which
    ''' Cantidades sums into cLargoN. The handlers for 41→164 and 50→171 make the same jump for the
    ''' B and G counters.
    ''' </summary>
    Private Sub TxtMoneda17_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda17.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        If KeyAscii = 13 Then
            Cargar_DetVentasCopia()
            TxtMoneda178.Focus()
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TxtMoneda41_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda41.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        If KeyAscii = 13 Then
            Cargar_DetVentasCopia()
            TxtMoneda164.Focus()
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TxtMoneda50_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda50.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        If KeyAscii = 13 Then
            Cargar_DetVentasCopia()
            TxtMoneda171.Focus()
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' This is the only handler that branches on the typed value.
    ''' </summary>
    Private Sub TxtMoneda154_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda154.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        If KeyAscii = 13 Then
            Cargar_DetVentasCopia()
            ' OrElse short-circuits, so an empty box goes to TxtMoneda61 without reaching the
            ' numeric comparison. "0" also goes to TxtMoneda61, while "5" skips to TxtMoneda156.
            If TxtMoneda154.Text = "" OrElse TxtMoneda154.Text <= 0 Then
                TxtMoneda61.Focus()
            Else
                TxtMoneda156.Focus()
            End If
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' This is reached from TxtMoneda154 when it holds nothing or a non-positive amount. It rejoins
    ''' the same next field, TxtMoneda156.
    ''' </summary>
    Private Sub TxtMoneda61_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda61.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        If KeyAscii = 13 Then
            Cargar_DetVentasCopia()
            TxtMoneda156.Focus()
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' This handler has no Handles clause, so it runs only if attached with AddHandler. When it
    ''' runs, it behaves like the others and leads to TxtMoneda156.
    ''' </summary>
    Private Sub ComboBox1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        Dim KeyAscii As Short = Asc(e.KeyChar)
        If KeyAscii = 13 Then
            Cargar_DetVentasCopia()
            TxtMoneda156.Focus()
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' TxtMoneda154/61, TxtMoneda155 and ComboBox1 all converge here, then continue 156→179→181→66.
    ''' </summary>
    Private Sub TxtMoneda156_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda156.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        If KeyAscii = 13 Then
            Cargar_DetVentasCopia()
            TxtMoneda179.Focus()
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TxtMoneda179_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda179.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        If KeyAscii = 13 Then
            Cargar_DetVentasCopia()
            TxtMoneda181.Focus()
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TxtMoneda181_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda181.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        If KeyAscii = 13 Then
            Cargar_DetVentasCopia()
            TxtMoneda66.Focus()
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TxtMoneda155_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda155.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        If KeyAscii = 13 Then
            Cargar_DetVentasCopia()
            TxtMoneda156.Focus()
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' This is a parallel entry point: TxtMoneda157 joins the main chain at TxtMoneda179, as
    ''' TxtMoneda180 and TxtMoneda182 join at TxtMoneda181 and TxtMoneda66.
    ''' </summary>
    Private Sub TxtMoneda157_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda157.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        If KeyAscii = 13 Then
            Cargar_DetVentasCopia()
            TxtMoneda179.Focus()
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TxtMoneda180_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda180.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        If KeyAscii = 13 Then
            Cargar_DetVentasCopia()
            TxtMoneda181.Focus()
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TxtMoneda182_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda182.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        If KeyAscii = 13 Then
            Cargar_DetVentasCopia()
            TxtMoneda66.Focus()
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Unlike the other handlers, this one does not call Cargar_DetVentasCopia.
    ''' </summary>
    Private Sub TxtMoneda51_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda51.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        If KeyAscii = 13 Then
            ' TxtMoneda52 gets focus first as a fallback. If neither radio button is checked,
            ' focus stays there.
            TxtMoneda52.Focus()
            ' RadioButton2 sends the user to a second date field, Fecha2, and RadioButton1 goes
            ' straight to the save button. RadioButton2 is tested first.
            If RadioButton2.Checked = True Then
                Fecha2.Focus()
            ElseIf RadioButton1.Checked = True Then
                cmdGrabar.Focus()
            End If
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TxtMoneda31_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda31.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        If KeyAscii = 13 Then
            ' Enter returns focus to the same box, so the cursor does not move on.
            TxtMoneda31.Focus()
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub
    ''' <summary>
    ''' Each counter adds two text boxes. Handlers jump between the second terms of successive
    ''' counters (17→178→…, 41→164, 50→171), and the last five counters read one box each. The
    ''' fields must be filled before calling, since only their current text is read.
    ''' </summary>
    Sub Cantidades()
        ' Dots are removed before Val, so they act as thousands separators: "1.200" plus "35"
        ' gives 1235. Val reads leading digits and stops at the first other character, so an empty
        ' box counts as 0 and "1,5" counts as 1.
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
        ' These five counters take a single box each, with no second term: TxtMoneda154, 61, 156,
        ' 179 and 181, the same boxes the Enter chain walks through.
        cCafeNAg = Val(TxtMoneda154.Text.Replace(".", ""))
        cCafeGAg = Val(TxtMoneda61.Text.Replace(".", ""))
        cLecheAg = Val(TxtMoneda156.Text.Replace(".", ""))
        cChocoAg = Val(TxtMoneda179.Text.Replace(".", ""))
        cCocidoAg = Val(TxtMoneda181.Text.Replace(".", ""))
    End Sub
End Class
End Namespace

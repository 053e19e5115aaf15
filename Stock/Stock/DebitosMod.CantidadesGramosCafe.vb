' Handles keyboard navigation for a data-entry form and computes quantities from its boxes and
' from the dtMaq table. Pressing Enter in most quantity boxes calls Cargar_DetVentas and then
' moves focus to the next box, so the detail is refreshed before the user moves on. Cantidades
' reads pairs of text boxes, strips dots and adds each pair into form-level fields. GramosCafe
' reads the rows of dtMaq, finds each machine's product code through two chained lookups, and
' accumulates weighted amounts per brand into grNescafe, grBelen and grGrano. dtMaq must be filled
' before GramosCafe is called.
Imports System.Data.SqlClient
Imports CrystalDecisions.CrystalReports.Engine
Imports CrystalDecisions.Shared
Namespace Stock
Partial Public Class DebitosMod
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Key 13 is Enter: it refreshes through Cargar_DetVentas and then moves focus to the paired
    ''' box. Key 0 is a null character, which is marked as handled so that it never reaches the box.
    ''' </summary>
    Private Sub TxtMoneda17_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda17.KeyPress
        Select Case Asc(e.KeyChar)
            Case 13
                Cargar_DetVentas()
                TxtMoneda178.Focus()
            Case 0
                e.Handled = True
        End Select
    End Sub

    Private Sub TxtMoneda41_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda41.KeyPress
        Select Case Asc(e.KeyChar)
            Case 13
                Cargar_DetVentas()
                TxtMoneda164.Focus()
            Case 0
                e.Handled = True
        End Select
    End Sub

    Private Sub TxtMoneda50_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda50.KeyPress
        Select Case Asc(e.KeyChar)
            Case 13
                Cargar_DetVentas()
                TxtMoneda171.Focus()
            Case 0
                e.Handled = True
        End Select
    End Sub

    Private Sub TxtMoneda154_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda154.KeyPress
        Select Case Asc(e.KeyChar)
            Case 13
                Cargar_DetVentas()
                ' OrElse short-circuits, so CDbl is never called on an empty box. A zero, negative
                ' or empty value moves focus to TxtMoneda61. A positive value skips TxtMoneda61
                ' and goes straight to TxtMoneda156. Text that is not numeric makes CDbl throw.
                If TxtMoneda154.Text = "" OrElse CDbl(TxtMoneda154.Text) <= 0 Then
                    TxtMoneda61.Focus()
                Else
                    TxtMoneda156.Focus()
                End If
            Case 0
                e.Handled = True
        End Select
    End Sub

    Private Sub TxtMoneda61_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda61.KeyPress
        Select Case Asc(e.KeyChar)
            Case 13
                Cargar_DetVentas()
                TxtMoneda156.Focus()
            Case 0
                e.Handled = True
        End Select
    End Sub

    Private Sub ComboBox1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        Select Case Asc(e.KeyChar)
            Case 13
                Cargar_DetVentas()
                TxtMoneda156.Focus()
            Case 0
                e.Handled = True
        End Select
    End Sub

    Private Sub TxtMoneda156_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda156.KeyPress
        Select Case Asc(e.KeyChar)
            Case 13
                Cargar_DetVentas()
                TxtMoneda179.Focus()
            Case 0
                e.Handled = True
        End Select
    End Sub

    Private Sub TxtMoneda179_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda179.KeyPress
        Select Case Asc(e.KeyChar)
            Case 13
                Cargar_DetVentas()
                TxtMoneda181.Focus()
            Case 0
                e.Handled = True
        End Select
    End Sub

    Private Sub TxtMoneda181_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda181.KeyPress
        Select Case Asc(e.KeyChar)
            Case 13
                Cargar_DetVentas()
                TxtMoneda66.Focus()
            Case 0
                e.Handled = True
        End Select
    End Sub

    Private Sub TxtMoneda155_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda155.KeyPress
        Select Case Asc(e.KeyChar)
            Case 13
                Cargar_DetVentas()
                TxtMoneda156.Focus()

            Case 0
                e.Handled = True
        End Select
    End Sub

    Private Sub TxtMoneda157_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda157.KeyPress
        Select Case Asc(e.KeyChar)
            Case 13
                Cargar_DetVentas()
                TxtMoneda179.Focus()
            Case 0
                e.Handled = True
        End Select
    End Sub

    Private Sub TxtMoneda180_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda180.KeyPress
        Select Case Asc(e.KeyChar)
            Case 13
                Cargar_DetVentas()
                TxtMoneda181.Focus()
            Case 0
                e.Handled = True
        End Select
    End Sub

    Private Sub TxtMoneda182_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda182.KeyPress
        Select Case Asc(e.KeyChar)
            Case 13
                Cargar_DetVentas()
                TxtMoneda66.Focus()
            Case 0
                e.Handled = True
        End Select
    End Sub

    ''' <summary>
    ''' Unlike the other handlers, this one does not call Cargar_DetVentas. Focus first goes to
    ''' TxtMoneda52. It then moves again, to Fecha2 or to cmdGrabar, depending on which radio button
    ''' is checked. If neither is checked, focus stays on TxtMoneda52.
    ''' </summary>
    Private Sub TxtMoneda51_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda51.KeyPress
        Select Case Asc(e.KeyChar)
            Case 13
                TxtMoneda52.Focus()
                If RadioButton2.Checked Then
                    Fecha2.Focus()
                ElseIf RadioButton1.Checked Then

                    Me.cmdGrabar.Focus()
                End If
            Case 0
                e.Handled = True
        End Select
    End Sub

    ''' <summary>
    ''' Enter leaves focus on this same box and does not call Cargar_DetVentas.
    ''' </summary>
    Private Sub TxtMoneda31_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda31.KeyPress
        Select Case Asc(e.KeyChar)
            Case 13
                TxtMoneda31.Focus()
            Case 0
                e.Handled = True
        End Select
    End Sub

    ''' <summary>
    ''' Each N/B/G field is the sum of two boxes. Dots are removed before Val, so "1.250" plus "300"
    ''' gives 1250 + 300 = 1550. Val reads only up to the first character it cannot parse and
    ''' returns 0 for an empty box, so "12,5" yields 12 and blank boxes count as zero without
    ''' throwing.
    ''' </summary>
    Public Sub Cantidades()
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

        ' These Ag fields each read a single box, with the same dot stripping. They cover the
        ' boxes visited by the Enter chain 154, 61, 156, 179 and 181.
        cCafeNAg = Val(TxtMoneda154.Text.Replace(".", ""))
        cCafeGAg = Val(TxtMoneda61.Text.Replace(".", ""))
        cLecheAg = Val(TxtMoneda156.Text.Replace(".", ""))
        cChocoAg = Val(TxtMoneda179.Text.Replace(".", ""))
        cCocidoAg = Val(TxtMoneda181.Text.Replace(".", ""))
    End Sub

    ''' <summary>
    ''' Loops over the rows of dtMaq. For each product it multiplies a per-machine factor by a
    ''' quantity column and sums the result into local accumulators. At the end it writes three
    ''' brand totals. The locals start at zero on every call, so totals never carry over between
    ''' calls.
    ''' </summary>
    Public Sub GramosCafe()
        Dim nescafe As String, belen As String, grano As String, sintaza As String, sinSaborN As String
        Dim nescafeNat As Double, nescafeBico As Double, nescafeGour As Double, belenNat As Double, belenBico As Double, belenGour As Double
        Dim granoNat As Double, granoBico As Double, granoGour As Double, defectoNat As Double, defectoBico As Double, defectoGour As Double
        Dim nesCafeLeche As Double, nesCafeChoco As Double, nesCafeCoco As Double, belenLeche As Double, belenChoco As Double, belenCoco As Double, granoLeche As Double, granoChoco As Double, granoCoco As Double
        Dim Producto As String
        ' Column 0 of each row is the key for the first lookup. Column "COD" is the key passed to
        ' cmdText together with an index from 1 to 5.
        For i = 0 To dtMaq.Rows.Count - 1
            ' The first call passes column 0 with "MAQUINA"/"NUMMAQUINA" and returns a value. The
            ' second call passes that value with "TIPOMAQUINA"/"CODTIPO" and returns the product
            ' code tested below. Producto is reused for both results, so only the second one
            ' reaches the Select.
            Producto = Principal.funcion.Descripcion_Tabla("TIPOMAQUINA", "MAQUINA", "NUMMAQUINA", dtMaq.Rows(i)(0), Principal.EmpCodigo)

            Producto = Principal.funcion.Descripcion_Tabla("CODPRODUCTO", "TIPOMAQUINA", "CODTIPO", Producto, Principal.EmpCodigo)

            ' Only the codes "8", "9" and "7" contribute. A row with any other code is skipped.
            Select Case Producto
                Case "8"
                    ' Each of the five lines multiplies the cmdText factor for index n by the
                    ' quantity in one column: index 1 with column 4, 2 with 8, 3 with 11, 4 with
                    ' 14 and 5 with 17. For example, a factor of "6.5" and a quantity of 100 add
                    ' 650 to the running sum.
                    nescafeNat = nescafeNat + Val(Principal.funcion.cmdText(dtMaq.Rows(i)("COD"), 1)) * Val(dtMaq.Rows(i)(4))
                    nescafeBico = nescafeBico + Val(Principal.funcion.cmdText(dtMaq.Rows(i)("COD"), 2)) * Val(dtMaq.Rows(i)(8))
                    nescafeGour = nescafeGour + Val(Principal.funcion.cmdText(dtMaq.Rows(i)("COD"), 3)) * Val(dtMaq.Rows(i)(11))
                    nesCafeLeche = nesCafeLeche + Val(Principal.funcion.cmdText(dtMaq.Rows(i)("COD"), 4)) * Val(dtMaq.Rows(i)(14))
                    nesCafeChoco = nesCafeChoco + Val(Principal.funcion.cmdText(dtMaq.Rows(i)("COD"), 5)) * Val(dtMaq.Rows(i)(17))

                    ' The last three lines use fixed factors rather than cmdText lookups, applied
                    ' to columns 20, 23 and 26.
                    nesCafeCoco = nesCafeCoco + Val(15.2) * Val(dtMaq.Rows(i)(20)) 'cococafe
                    defectoNat = defectoNat + Val(7.4) * Val(dtMaq.Rows(i)(23))  'defectonat
                    defectoBico = defectoBico + Val(21.7) * Val(dtMaq.Rows(i)(26))  'defectobico
                Case "9"
                    belenNat = belenNat + Val(Principal.funcion.cmdText(dtMaq.Rows(i)("COD"), 1)) * Val(dtMaq.Rows(i)(4))
                    belenBico = belenBico + Val(Principal.funcion.cmdText(dtMaq.Rows(i)("COD"), 2)) * Val(dtMaq.Rows(i)(8))
                    belenGour = belenGour + Val(Principal.funcion.cmdText(dtMaq.Rows(i)("COD"), 3)) * Val(dtMaq.Rows(i)(11))
                    belenLeche = belenLeche + Val(Principal.funcion.cmdText(dtMaq.Rows(i)("COD"), 4)) * Val(dtMaq.Rows(i)(14))
                    belenChoco = belenChoco + Val(Principal.funcion.cmdText(dtMaq.Rows(i)("COD"), 5)) * Val(dtMaq.Rows(i)(17))

                    belenCoco = belenCoco + Val(15.2) * Val(dtMaq.Rows(i)(20))
                    ' Here the fixed-factor products are added onto String variables, so VB
                    ' converts between text and number on each step.
                    sintaza = sintaza + Val(7.4) * Val(dtMaq.Rows(i)(23))
                    sinSaborN = sinSaborN + Val(21.7) * Val(dtMaq.Rows(i)(26))
                Case "7"
                    granoNat = granoNat + Val(Principal.funcion.cmdText(dtMaq.Rows(i)("COD"), 1)) * Val(dtMaq.Rows(i)(4))
                    granoBico = granoBico + Val(Principal.funcion.cmdText(dtMaq.Rows(i)("COD"), 2)) * Val(dtMaq.Rows(i)(8))
                    granoGour = granoGour + Val(Principal.funcion.cmdText(dtMaq.Rows(i)("COD"), 3)) * Val(dtMaq.Rows(i)(11))
                    granoLeche = granoLeche + Val(Principal.funcion.cmdText(dtMaq.Rows(i)("COD"), 4)) * Val(dtMaq.Rows(i)(14))
                    granoChoco = granoChoco + Val(Principal.funcion.cmdText(dtMaq.Rows(i)("COD"), 5)) * Val(dtMaq.Rows(i)(17))

                    granoCoco = granoCoco + Val(15.2) * Val(dtMaq.Rows(i)(20))
                    ' For code "7" the column 23 factor is 10, instead of the 7.4 used for code
                    ' "8". Both cases add into the same defectoNat and defectoBico accumulators.
                    defectoNat = defectoNat + Val(10) * Val(dtMaq.Rows(i)(23))
                    defectoBico = defectoBico + Val(21.7) * Val(dtMaq.Rows(i)(26))
            End Select
        Next
        ' Each brand total adds only its five lookup-based accumulators. The fixed-factor sums
        ' from columns 20, 23 and 26 are not part of grNescafe, grBelen or grGrano.
        grNescafe = Val(nescafeNat) + Val(nescafeBico) + Val(nescafeGour) + Val(nesCafeLeche) + Val(nesCafeChoco)
        grBelen = Val(belenNat) + Val(belenBico) + Val(belenGour) + Val(belenLeche) + Val(belenChoco)
        grGrano = Val(granoNat) + Val(granoBico) + Val(granoGour) + Val(granoLeche) + Val(granoChoco)
    End Sub

End Class
End Namespace

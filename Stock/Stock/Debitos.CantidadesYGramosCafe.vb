' Handles Enter on the debit form's amount fields and turns amounts into debit details through
' agregarDetalle_Debito, with a fixed numeric code for each field. Enter on TxtMoneda61 through
' TxtMoneda69 posts the field's value when it is non-zero and moves focus along 61, 62, 66, 67,
' 68, 69, then to TxtMoneda51. Enter on TxtMoneda51 computes coffee grams per product type from
' the rows of dtMaq and posts three totals. Cantidades adds three fields per drink into
' class-level counters. In this file, only GramosCafe sets grNescafe, grBelen and grGrano, so it
' must run before they are posted.
Namespace Stock
Partial Public Class Debitos
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Enter (13) posts the amount under code 18 only when it is non-zero, then always moves focus
    ''' to TxtMoneda62. Only a null character (code 0) is marked handled, so typed keys still reach
    ''' the control.
    ''' </summary>
    Private Sub TxtMoneda61_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TxtMoneda61.KeyPress
        Select Case Asc(e.KeyChar)
            Case 13
                If TxtMoneda61.TxtMonedaBase <> 0 Then
                    agregarDetalle_Debito(18, TxtMoneda61.TxtMonedaBase)
                End If
                TxtMoneda62.Focus()
        End Select
        If Asc(e.KeyChar) = 0 Then e.Handled = True
    End Sub

    ''' <summary>
    ''' Same pattern as TxtMoneda61: code 14, then focus goes to TxtMoneda66.
    ''' </summary>
    Private Sub TxtMoneda62_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TxtMoneda62.KeyPress
        Select Case Asc(e.KeyChar)
            Case 13
                If TxtMoneda62.TxtMonedaBase <> 0 Then
                    agregarDetalle_Debito(14, TxtMoneda62.TxtMonedaBase)
                End If
                TxtMoneda66.Focus()
        End Select
        If Asc(e.KeyChar) = 0 Then e.Handled = True
    End Sub

    ''' <summary>
    ''' Same pattern: code 17, then focus goes to TxtMoneda67.
    ''' </summary>
    Private Sub TxtMoneda66_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TxtMoneda66.KeyPress
        Select Case Asc(e.KeyChar)
            Case 13
                If TxtMoneda66.TxtMonedaBase <> 0 Then
                    agregarDetalle_Debito(17, TxtMoneda66.TxtMonedaBase)
                End If
                TxtMoneda67.Focus()
        End Select
        If Asc(e.KeyChar) = 0 Then e.Handled = True
    End Sub

    ''' <summary>
    ''' Same pattern: code 15, then focus goes to TxtMoneda68.
    ''' </summary>
    Private Sub TxtMoneda67_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TxtMoneda67.KeyPress
        Select Case Asc(e.KeyChar)
            Case 13
                If TxtMoneda67.TxtMonedaBase <> 0 Then
                    agregarDetalle_Debito(15, TxtMoneda67.TxtMonedaBase)
                End If
                TxtMoneda68.Focus()
        End Select
        If Asc(e.KeyChar) = 0 Then e.Handled = True
    End Sub

    ''' <summary>
    ''' Same pattern: code 16, then focus goes to TxtMoneda69.
    ''' </summary>
    Private Sub TxtMoneda68_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TxtMoneda68.KeyPress
        Select Case Asc(e.KeyChar)
            Case 13
                If TxtMoneda68.TxtMonedaBase <> 0 Then
                    agregarDetalle_Debito(16, TxtMoneda68.TxtMonedaBase)
                End If
                TxtMoneda69.Focus()
        End Select
        If Asc(e.KeyChar) = 0 Then e.Handled = True
    End Sub

    ''' <summary>
    ''' Code 13, then focus goes to TxtMoneda51, whose Enter posts the gram totals and ends this
    ''' chain.
    ''' </summary>
    Private Sub TxtMoneda69_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TxtMoneda69.KeyPress
        Select Case Asc(e.KeyChar)
            Case 13
                If TxtMoneda69.TxtMonedaBase <> 0 Then
                    agregarDetalle_Debito(13, TxtMoneda69.TxtMonedaBase)
                End If
                TxtMoneda51.Focus()
        End Select
        If Asc(e.KeyChar) = 0 Then e.Handled = True
    End Sub

    ''' <summary>
    ''' Enter adds no detail here and only moves focus to TxtMoneda32, the first-group field that
    ''' Cantidades adds into cCorto.
    ''' </summary>
    Private Sub TxtMoneda17_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TxtMoneda17.KeyPress
        Select Case Asc(e.KeyChar)
            Case 13
                If TxtMoneda17.TxtMonedaBase <> 0 Then
                End If
                TxtMoneda32.Focus()
        End Select
        If Asc(e.KeyChar) = 0 Then e.Handled = True
    End Sub

    ''' <summary>
    ''' Enter only moves focus to TxtMoneda42, the first field of the second group summed by
    ''' Cantidades.
    ''' </summary>
    Private Sub TxtMoneda41_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TxtMoneda41.KeyPress
        Select Case Asc(e.KeyChar)
            Case 13
                If TxtMoneda41.TxtMonedaBase <> 0 Then
                End If
                TxtMoneda42.Focus()
        End Select
        If Asc(e.KeyChar) = 0 Then e.Handled = True
    End Sub

    ''' <summary>
    ''' Enter only moves focus to TxtMoneda53, the first field of the third group summed by
    ''' Cantidades.
    ''' </summary>
    Private Sub TxtMoneda50_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TxtMoneda50.KeyPress
        Select Case Asc(e.KeyChar)
            Case 13
                If TxtMoneda50.TxtMonedaBase <> 0 Then
                End If
                TxtMoneda53.Focus()
        End Select
        If Asc(e.KeyChar) = 0 Then e.Handled = True
    End Sub

    ''' <summary>
    ''' This field's own value is not used. Enter recomputes the gram totals and posts all three
    ''' under codes 8, 9 and 7, which match the Maq cases in GramosCafe. A total is posted even when
    ''' it is zero.
    ''' </summary>
    Private Sub TxtMoneda51_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TxtMoneda51.KeyPress
        Select Case Asc(e.KeyChar)
            Case 13
                GramosCafe()
                agregarDetalle_Debito(8, grNescafe)
                agregarDetalle_Debito(9, grBelen)
                agregarDetalle_Debito(7, grGrano)

                TxtMoneda52.Focus()
                ' This Focus call runs last, so TextBox28 ends up with focus rather than
                ' TxtMoneda52.
                TextBox28.Focus()
        End Select
        If Asc(e.KeyChar) = 0 Then e.Handled = True
    End Sub

    ''' <summary>
    ''' Enter keeps focus on this same field.
    ''' </summary>
    Private Sub TxtMoneda31_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TxtMoneda31.KeyPress
        Select Case Asc(e.KeyChar)
            Case 13

                TxtMoneda31.Focus()
        End Select
        If Asc(e.KeyChar) = 0 Then e.Handled = True
    End Sub

    ''' <summary>
    ''' Each counter adds one field from each of three groups (TxtMoneda32–40, 42–49 and 53–60) in
    ''' the same drink order. Val gives 0 for an empty or non-numeric entry. For example, 2, 1 and
    ''' an empty field give cCorto = 3.
    ''' </summary>
    Sub Cantidades()
        cCorto = Val(TxtMoneda32.TxtMonedaBase) + Val(TxtMoneda42.TxtMonedaBase) + Val(TxtMoneda53.TxtMonedaBase)
        cLargo = Val(TxtMoneda33.TxtMonedaBase) + Val(TxtMoneda43.TxtMonedaBase) + Val(TxtMoneda54.TxtMonedaBase)
        cCortado = Val(TxtMoneda34.TxtMonedaBase) + Val(TxtMoneda44.TxtMonedaBase) + Val(TxtMoneda55.TxtMonedaBase)
        cCL = Val(TxtMoneda36.TxtMonedaBase) + Val(TxtMoneda45.TxtMonedaBase) + Val(TxtMoneda56.TxtMonedaBase)
        cCapu = Val(TxtMoneda37.TxtMonedaBase) + Val(TxtMoneda46.TxtMonedaBase) + Val(TxtMoneda57.TxtMonedaBase)
        cLeche = Val(TxtMoneda38.TxtMonedaBase) + Val(TxtMoneda47.TxtMonedaBase) + Val(TxtMoneda58.TxtMonedaBase)
        cChoco = Val(TxtMoneda39.TxtMonedaBase) + Val(TxtMoneda48.TxtMonedaBase) + Val(TxtMoneda59.TxtMonedaBase)
        cCocido = Val(TxtMoneda40.TxtMonedaBase) + Val(TxtMoneda49.TxtMonedaBase) + Val(TxtMoneda60.TxtMonedaBase)
    End Sub


    ''' <summary>
    ''' Sums gram usage per product type over every row of dtMaq, using eight count columns per row.
    ''' </summary>
    Sub GramosCafe()
        Dim gr As String
        ' The accumulators are strings. With loose typing, each += converts the text to a number,
        ' adds, and stores the text of the running total, and the CDbl calls at the end turn the
        ' totals back into numbers.
        Dim Gr8, Gr8S, Gr8C, Gr8CS, Gr8CL, Gr8CLS, Gr8CLB, Gr8CLBS As String
        Dim Gr9, Gr9S, Gr9C, Gr9CS, Gr9CL, Gr9CLS, Gr9CLB, Gr9CLBS As String
        Dim Gr7, Gr7S, Gr7C, Gr7CS, Gr7CL, Gr7CLS, Gr7CLB, Gr7CLBS As String
        Dim Maq As String
        For i = 0 To dtMaq.Rows.Count - 1
            ' Two chained Descripcion_Tabla lookups, both scoped by Principal.EmpCodigo, produce
            ' the code in Maq that picks the accumulator group. The first lookup is keyed by
            ' column 0 of the row and the second by the first result.
            Maq = Principal.funcion.Descripcion_Tabla("TIPOMAQUINA", "MAQUINA", "NUMMAQUINA", dtMaq.Rows(i).Item(0), Principal.EmpCodigo)
            Maq = Principal.funcion.Descripcion_Tabla("CODPRODUCTO", "TIPOMAQUINA", "CODTIPO", Maq, Principal.EmpCodigo)

            ' gr is the multiplier applied to every count column of this row.
            gr = Principal.funcion.cmdText(dtMaq.Rows(i).Item("COD"), 1)


            ' Rows whose code is not "8", "9" or "7" add nothing. For example, with gr = "10"
            ' under "8", column 4 = 3 and column 8 = 2 and the other columns 0 give Gr8 = 30 and
            ' Gr8S = 20.
            Select Case Maq
                Case "8"
                    Gr8 += Val(gr) * Val(dtMaq.Rows(i).Item(4))
                    Gr8S += Val(gr) * Val(dtMaq.Rows(i).Item(8))
                    Gr8C += Val(gr) * Val(dtMaq.Rows(i).Item(11))
                    Gr8CS += Val(gr) * Val(dtMaq.Rows(i).Item(14))
                    Gr8CL += Val(gr) * Val(dtMaq.Rows(i).Item(17))
                    Gr8CLS += Val(gr) * Val(dtMaq.Rows(i).Item(20))
                    Gr8CLB += Val(gr) * Val(dtMaq.Rows(i).Item(23))
                    Gr8CLBS += Val(gr) * Val(dtMaq.Rows(i).Item(26))

                Case "9"
                    Gr9 += Val(gr) * Val(dtMaq.Rows(i).Item(4))
                    Gr9S += Val(gr) * Val(dtMaq.Rows(i).Item(8))
                    Gr9C += Val(gr) * Val(dtMaq.Rows(i).Item(11))
                    Gr9CS += Val(gr) * Val(dtMaq.Rows(i).Item(14))
                    Gr9CL += Val(gr) * Val(dtMaq.Rows(i).Item(17))
                    Gr9CLS += Val(gr) * Val(dtMaq.Rows(i).Item(20))
                    Gr9CLB += Val(gr) * Val(dtMaq.Rows(i).Item(23))
                    Gr9CLBS += Val(gr) * Val(dtMaq.Rows(i).Item(26))

                Case "7"
                    Gr7 += Val(gr) * Val(dtMaq.Rows(i).Item(4))
                    Gr7S += Val(gr) * Val(dtMaq.Rows(i).Item(8))
                    Gr7C += Val(gr) * Val(dtMaq.Rows(i).Item(11))
                    Gr7CS += Val(gr) * Val(dtMaq.Rows(i).Item(14))
                    Gr7CL += Val(gr) * Val(dtMaq.Rows(i).Item(17))
                    Gr7CLS += Val(gr) * Val(dtMaq.Rows(i).Item(20))
                    Gr7CLB += Val(gr) * Val(dtMaq.Rows(i).Item(23))
                    Gr7CLBS += Val(gr) * Val(dtMaq.Rows(i).Item(26))


            End Select
        Next
        ' Each total is gr times the sum of the eight columns, added over all matching rows. The
        ' example above gives grNescafe = 50.
        grNescafe = CDbl(Gr8) + CDbl(Gr8S) + CDbl(Gr8C) + CDbl(Gr8CS) + CDbl(Gr8CL) + CDbl(Gr8CLS) + CDbl(Gr8CLB) + CDbl(Gr8CLBS)
        grBelen = CDbl(Gr9) + CDbl(Gr9S) + CDbl(Gr9C) + CDbl(Gr9CS) + CDbl(Gr9CL) + CDbl(Gr9CLS) + CDbl(Gr9CLB) + CDbl(Gr9CLBS)
        grGrano = CDbl(Gr7) + CDbl(Gr7S) + CDbl(Gr7C) + CDbl(Gr7CS) + CDbl(Gr7CL) + CDbl(Gr7CLS) + CDbl(Gr7CLB) + CDbl(Gr7CLBS)
    End Sub
End Class
End Namespace

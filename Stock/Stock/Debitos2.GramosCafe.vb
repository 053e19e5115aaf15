' Totals grams of coffee for each machine product over the rows of dtMaq, storing one sum per
' product code in grNescafe, grBelen and grGrano. GramosCafe finds each row's product code through
' two table lookups. For product codes 8, 9 and 7 it multiplies five per-item amounts from cmdText
' by counts held in fixed columns of the row, and adds the results into running string totals.
' dtMaq must be filled before the call, and the three fields are assigned only once, after the
' loop.
Namespace Stock
Partial Public Class Debitos2 : Inherits System.Windows.Forms.Form

    Public Sub GramosCafe()

        ' Totals start as Nothing and CDbl reads Nothing as zero, so the first addition works and
        ' a product with no matching rows ends with a sum of 0.
        Dim nes1, nes2, nes3, nes4, nes5, nes6, tipMaq As String
        Dim nesC1, nesC2, nesC3 As String
        Dim bel1, bel2, bel3, bel4, bel5, belC1, belC2, belC3 As String
        Dim oro1, oro2, oro3, oro4, oro5, oroC1, oroC2, oroC3 As String

        For hvr As Integer = 0 To dtMaq.Rows.Count - 1

            ' The first lookup maps the machine number in column 0 to its type, and the second
            ' maps that type to a product code; rows whose code is not 8, 9 or 7 add nothing.
            tipMaq = Principal.funcion.Descripcion_Tabla("TIPOMAQUINA", "MAQUINA", "NUMMAQUINA", dtMaq.Rows(hvr)(0), Principal.EmpCodigo)
            tipMaq = Principal.funcion.Descripcion_Tabla("CODPRODUCTO", "TIPOMAQUINA", "CODTIPO", tipMaq, Principal.EmpCodigo) 'ES EL CODIGO

            'NESCAFE
            If tipMaq = "8" Then 'NESCAFE

                ' Each term is cmdText's value for item n times the count in column 4, 8, 11, 14
                ' or 17; Val reads only a leading number, so text without one counts as 0.
                ' Example: if cmdText gives "12" and column 4 holds 3, nes1 grows by 36.
                nes1 = CStr(CDbl(nes1) + Val(Principal.funcion.cmdText(dtMaq.Rows(hvr)("COD"), 1)) * Val(dtMaq.Rows(hvr).Item(4 + 0))) 'oro
                nes2 = CStr(CDbl(nes2) + Val(Principal.funcion.cmdText(dtMaq.Rows(hvr)("COD"), 2)) * Val(dtMaq.Rows(hvr).Item(4 + 4))) 'ilu
                nes3 = CStr(CDbl(nes3) + Val(Principal.funcion.cmdText(dtMaq.Rows(hvr)("COD"), 3)) * Val(dtMaq.Rows(hvr).Item(4 + 7))) 'qlt
                nes4 = CStr(CDbl(nes4) + Val(Principal.funcion.cmdText(dtMaq.Rows(hvr)("COD"), 4)) * Val(dtMaq.Rows(hvr).Item(4 + 10))) 'frepp
                nes5 = CStr(CDbl(nes5) + Val(Principal.funcion.cmdText(dtMaq.Rows(hvr)("COD"), 5)) * Val(dtMaq.Rows(hvr).Item(4 + 13))) 'deca
                ' These three totals multiply fixed factors by columns 20, 23 and 26 and are kept
                ' apart from the five item totals, which alone feed the sums at the end.
                nesC1 = CStr(CDbl(nesC1) + Val(15.2) * Val(dtMaq.Rows(hvr).Item(4 + 16))) 'o
                nesC2 = CStr(CDbl(nesC2) + Val(7.4) * Val(dtMaq.Rows(hvr).Item(4 + 19))) 'i
                nesC3 = CStr(CDbl(nesC3) + Val(21.7) * Val(dtMaq.Rows(hvr).Item(4 + 22))) 'qlt

                '______________________________________________________________________________________


                'belen caffe madera
            ElseIf tipMaq = "9" Then 'belen caffe
                bel1 = CStr(CDbl(bel1) + Val(Principal.funcion.cmdText(dtMaq.Rows(hvr)("COD"), 1)) * Val(dtMaq.Rows(hvr).Item(4 + 0))) 'oro
                bel2 = CStr(CDbl(bel2) + Val(Principal.funcion.cmdText(dtMaq.Rows(hvr)("COD"), 2)) * Val(dtMaq.Rows(hvr).Item(4 + 4))) 'ilu
                bel3 = CStr(CDbl(bel3) + Val(Principal.funcion.cmdText(dtMaq.Rows(hvr)("COD"), 3)) * Val(dtMaq.Rows(hvr).Item(4 + 7))) 'qlt
                bel4 = CStr(CDbl(bel4) + Val(Principal.funcion.cmdText(dtMaq.Rows(hvr)("COD"), 4)) * Val(dtMaq.Rows(hvr).Item(4 + 10))) 'frepp
                bel5 = CStr(CDbl(bel5) + Val(Principal.funcion.cmdText(dtMaq.Rows(hvr)("COD"), 5)) * Val(dtMaq.Rows(hvr).Item(4 + 13))) 'deca
                belC1 = CStr(CDbl(belC1) + Val(15.2) * Val(dtMaq.Rows(hvr).Item(4 + 16))) 'o
                belC2 = CStr(CDbl(belC2) + Val(7.4) * Val(dtMaq.Rows(hvr).Item(4 + 19))) 'i
                belC3 = CStr(CDbl(belC3) + Val(21.7) * Val(dtMaq.Rows(hvr).Item(4 + 22))) 'qlt

                '______________________________________________________________________________________
                'grano oro
            ElseIf tipMaq = "7" Then 'grano oro
                oro1 = CStr(CDbl(oro1) + Val(Principal.funcion.cmdText(dtMaq.Rows(hvr)("COD"), 1)) * Val(dtMaq.Rows(hvr).Item(4 + 0))) 'oro
                oro2 = CStr(CDbl(oro2) + Val(Principal.funcion.cmdText(dtMaq.Rows(hvr)("COD"), 2)) * Val(dtMaq.Rows(hvr).Item(4 + 4))) 'ilu
                oro3 = CStr(CDbl(oro3) + Val(Principal.funcion.cmdText(dtMaq.Rows(hvr)("COD"), 3)) * Val(dtMaq.Rows(hvr).Item(4 + 7))) 'qlt
                oro4 = CStr(CDbl(oro4) + Val(Principal.funcion.cmdText(dtMaq.Rows(hvr)("COD"), 4)) * Val(dtMaq.Rows(hvr).Item(4 + 10))) 'frepp
                oro5 = CStr(CDbl(oro5) + Val(Principal.funcion.cmdText(dtMaq.Rows(hvr)("COD"), 5)) * Val(dtMaq.Rows(hvr).Item(4 + 13))) 'deca
                oroC1 = CStr(CDbl(oroC1) + Val(15.2) * Val(dtMaq.Rows(hvr).Item(4 + 16))) 'o
                ' Unlike the other two products, the second fixed factor here is 10 rather than
                ' 7.4.
                oroC2 = CStr(CDbl(oroC2) + Val(10) * Val(dtMaq.Rows(hvr).Item(4 + 19))) 'i
                oroC3 = CStr(CDbl(oroC3) + Val(21.7) * Val(dtMaq.Rows(hvr).Item(4 + 22))) 'qlt
            End If

        Next

        ' Each sum adds only the five item totals of one product code.
        grNescafe = (CDbl(nes1) + CDbl(nes2) + CDbl(nes3) + CDbl(nes4) + CDbl(nes5))
        grBelen = (CDbl(bel1) + CDbl(bel2) + CDbl(bel3) + CDbl(bel4) + CDbl(bel5))
        grGrano = (CDbl(oro1) + CDbl(oro2) + CDbl(oro3) + CDbl(oro4) + CDbl(oro5))
    End Sub
End Class
End Namespace

' Totals coffee quantities per product family across the rows held in dtMaq. It stores one figure
' each for product codes "8", "9" and "7" in the form's grNescafe, grBelen and grGrano fields. For
' every row, two chained Descripcion_Tabla calls turn the row's first column into a product code.
' The matching branch then multiplies five cmdText values by five row columns. dtMaq must be
' filled before GramosCafe runs, and each call overwrites the three totals rather than adding to
' them.
Imports vb = Microsoft.VisualBasic

Namespace Stock
Partial Public Class Debitos_FacturacionElectronica
    Inherits System.Windows.Forms.Form

    Sub GramosCafe()
        ' The accumulators are Strings that start as Nothing. Each + with a Double converts the
        ' String to a number, with Nothing counting as zero, and stores the sum back as text, so a
        ' running total passes through a string on every row.
        Dim Nescafe As String = vb.Constants.vbNullString
        Dim Nescafe500 As String = vb.Constants.vbNullString
        Dim Nescafe400 As String = vb.Constants.vbNullString
        Dim Nescafe250 As String = vb.Constants.vbNullString
        Dim Nescafe120 As String = vb.Constants.vbNullString
        Dim Classic7 As String = vb.Constants.vbNullString
        Dim Classic8 As String = vb.Constants.vbNullString
        Dim Classic14 As String = vb.Constants.vbNullString

        Dim BelenClassic As String = vb.Constants.vbNullString
        Dim BelenClassic8 As String = vb.Constants.vbNullString
        Dim BelenClassic7 As String = vb.Constants.vbNullString
        Dim BelenGourmet9 As String = vb.Constants.vbNullString
        Dim BelenGourmet500 As String = vb.Constants.vbNullString
        Dim Granos1 As String = vb.Constants.vbNullString
        Dim Granos500 As String = vb.Constants.vbNullString
        Dim Granos5 As String = vb.Constants.vbNullString
        Dim Granos10 As String = vb.Constants.vbNullString
        Dim Granos25 As String = vb.Constants.vbNullString

        Dim CodProducto As String = vb.Constants.vbNullString

        ' A row whose product code is not 8, 9 or 7 still costs two lookups but adds to no total.
        ' An empty table leaves every total at zero.
        For f = 0 To dtMaq.Rows.Count - 1
            ' The first lookup uses the row's first column as its key under "NUMMAQUINA". Its
            ' result is the key for the second lookup, whose answer is the product code tested
            ' below.
            CodProducto = Principal.funcion.Descripcion_Tabla("TIPOMAQUINA", _
                                                    "MAQUINA", _
                                                    "NUMMAQUINA", _
                                                     dtMaq.Rows(f)(0), _
                                                     Principal.EmpCodigo)
            CodProducto = Principal.funcion.Descripcion_Tabla("CODPRODUCTO", _
                                                    "TIPOMAQUINA", _
                                                    "CODTIPO", _
                                                     CodProducto, _
                                                     Principal.EmpCodigo)

            Select Case CodProducto

                Case "8" 'NESCAFE
                    ' The n-th cmdText value for the row's COD pairs with columns 4, 8, 11, 14 and
                    ' 17 in turn. Val reads a leading number and gives 0 for text without one. For
                    ' example, a cmdText value of "12" and a column 4 of 3 add 36 to Nescafe.
                    Nescafe = Nescafe + vb.Val(Principal.funcion.cmdText(dtMaq.Rows(f)("COD"), 1)) * vb.Val(dtMaq.Rows(f)(4))
                    Nescafe120 = Nescafe120 + vb.Val(Principal.funcion.cmdText(dtMaq.Rows(f)("COD"), 2)) * vb.Val(dtMaq.Rows(f)(8))
                    Nescafe250 = Nescafe250 + vb.Val(Principal.funcion.cmdText(dtMaq.Rows(f)("COD"), 3)) * vb.Val(dtMaq.Rows(f)(11))
                    Nescafe400 = Nescafe400 + vb.Val(Principal.funcion.cmdText(dtMaq.Rows(f)("COD"), 4)) * vb.Val(dtMaq.Rows(f)(14))
                    Nescafe500 = Nescafe500 + vb.Val(Principal.funcion.cmdText(dtMaq.Rows(f)("COD"), 5)) * vb.Val(dtMaq.Rows(f)(17))
                    ' Columns 20, 23 and 26 are multiplied by fixed factors instead of cmdText
                    ' values. All three branches add into these same three accumulators.
                    Classic8 = Classic8 + vb.Val(15.2) * vb.Val(dtMaq.Rows(f)(20))
                    Classic7 = Classic7 + vb.Val(7.4) * vb.Val(dtMaq.Rows(f)(23))
                    Classic14 = Classic14 + vb.Val(21.7) * vb.Val(dtMaq.Rows(f)(26))

                Case "9" 'BELEN CLASSIC
                    BelenClassic = BelenClassic + vb.Val(Principal.funcion.cmdText(dtMaq.Rows(f)("COD"), 1)) * vb.Val(dtMaq.Rows(f)(4))
                    BelenClassic8 = BelenClassic8 + vb.Val(Principal.funcion.cmdText(dtMaq.Rows(f)("COD"), 2)) * vb.Val(dtMaq.Rows(f)(8))
                    BelenClassic7 = BelenClassic7 + vb.Val(Principal.funcion.cmdText(dtMaq.Rows(f)("COD"), 3)) * vb.Val(dtMaq.Rows(f)(11))
                    BelenGourmet9 = BelenGourmet9 + vb.Val(Principal.funcion.cmdText(dtMaq.Rows(f)("COD"), 4)) * vb.Val(dtMaq.Rows(f)(14))
                    BelenGourmet500 = BelenGourmet500 + vb.Val(Principal.funcion.cmdText(dtMaq.Rows(f)("COD"), 5)) * vb.Val(dtMaq.Rows(f)(17))
                    Classic8 = Classic8 + vb.Val(15.2) * vb.Val(dtMaq.Rows(f)(20))
                    Classic7 = Classic7 + vb.Val(7.4) * vb.Val(dtMaq.Rows(f)(23))
                    Classic14 = Classic14 + vb.Val(21.7) * vb.Val(dtMaq.Rows(f)(26))
                Case "7" 'GRANOS
                    Granos1 = Granos1 + vb.Val(Principal.funcion.cmdText(dtMaq.Rows(f)("COD"), 1)) * vb.Val(dtMaq.Rows(f)(4))
                    Granos500 = Granos500 + vb.Val(Principal.funcion.cmdText(dtMaq.Rows(f)("COD"), 2)) * vb.Val(dtMaq.Rows(f)(8))
                    Granos5 = Granos5 + vb.Val(Principal.funcion.cmdText(dtMaq.Rows(f)("COD"), 3)) * vb.Val(dtMaq.Rows(f)(11))
                    Granos10 = Granos10 + vb.Val(Principal.funcion.cmdText(dtMaq.Rows(f)("COD"), 4)) * vb.Val(dtMaq.Rows(f)(14))
                    Granos25 = Granos25 + vb.Val(Principal.funcion.cmdText(dtMaq.Rows(f)("COD"), 5)) * vb.Val(dtMaq.Rows(f)(17))
                    Classic8 = Classic8 + vb.Val(15.2) * vb.Val(dtMaq.Rows(f)(20))
                    ' Unlike the other two branches, this branch multiplies column 23 by 10
                    ' instead of 7.4.
                    Classic7 = Classic7 + vb.Val(10) * vb.Val(dtMaq.Rows(f)(23))
                    Classic14 = Classic14 + vb.Val(21.7) * vb.Val(dtMaq.Rows(f)(26))
            End Select

        Next

        ' Each family total is the sum of that family's five recipe-based accumulators, read back
        ' through CDbl.
        grNescafe = (CDbl(Nescafe) + CDbl(Nescafe120) + CDbl(Nescafe250) + CDbl(Nescafe400) + CDbl(Nescafe500))
        ' If no row had code 9, every Belen accumulator is still Nothing, CDbl reads each as 0,
        ' and grBelen becomes 0.
        grBelen = (CDbl(BelenClassic) + CDbl(BelenClassic8) + CDbl(BelenClassic7) + CDbl(BelenGourmet9) + CDbl(BelenGourmet500))
        grGrano = (CDbl(Granos1) + CDbl(Granos500) + CDbl(Granos5) + CDbl(Granos10) + CDbl(Granos25))

    End Sub


End Class
End Namespace

' Builds the debit detail rows for a fixed list of products and recomputes the form's total
' amount. Cargar_DetVentasCopia runs Cantidades and GramosCafe first, then puts 0 in blank amount
' boxes of GroupBox11. For each product it looks up two cost figures in PRODUCTOS and passes them,
' with a count and a price, to agregarDetalle_Debito. It then sums count times price into _Total
' and writes per-line subtotals into display boxes. Last, it rebuilds TxtMoneda51 from _Total plus
' any mora amount the box already held, and reformats TxtMoneda51 and TxtMoneda52.
#Region "Imports"
Imports CrystalDecisions.CrystalReports.Engine
Imports CrystalDecisions.Shared
Imports CrystalDecisions.ReportSource
#End Region

Namespace Stock
Partial Public Class Debitos2
    Inherits System.Windows.Forms.Form

#Region "Funciones"

    ''' <summary>
    ''' Per-row data comes from three places: the form's count fields (cCortoN, grNescafe and the
    ''' like), quantity and price text boxes, and the price fields _PreNesc, _PreBelen and
    ''' _PreGrano. Adding a product means adding its detail call, its term in _Total and, for the N,
    ''' B and G groups, its subtotal box, since the three blocks are kept apart.
    ''' </summary>
    Private Sub Cargar_DetVentasCopia()
        ' These two run before anything else, so whatever they set on the form is in place before
        ' the count fields below are read.
        Cantidades()
        GramosCafe()
        '''''''''''''''''''''''''''nuevo
        _ulCosto = 0
        ' _Total is built with += further down, so it must start at 0 here or a second call would
        ' add onto the previous total.
        _cosProm = 0
        _Total = 0
        ' Only controls of type TxtMoneda directly inside GroupBox11 are touched; the Integer 0
        ' becomes the text "0", so those amount boxes are passed on and shown as 0 instead of
        ' empty.
        For Each titem As Control In GroupBox11.Controls
            If TypeOf (titem) Is TxtMoneda.TxtMoneda Then
                If titem.Text = "" Then
                    titem.Text = 0
                End If
            End If
        Next
        ' The two lookups take a column name, the PRODUCTOS table, the CODPRODUCTO key column, a
        ' product number and EmpCodigo; their results are held in _ulCosto and _cosProm just long
        ' enough for the next call.
        _ulCosto = Funcion.Descripcion_Tabla("ULTIMOCOSTO", "PRODUCTOS", "CODPRODUCTO", 1, EmpCodigo)
        _cosProm = Funcion.Descripcion_Tabla("COSTOPP", "PRODUCTOS", "CODPRODUCTO", 1, EmpCodigo)
        ' Each call passes a row code, a count, the two costs read just above, a price as text and
        ' a trailing 0; _ulCosto and _cosProm are overwritten before every call, so each lookup
        ' pair must stay directly above its own call.
        agregarDetalle_Debito(1, cCortoN, _ulCosto, _cosProm, TxtMoneda70.Text, 0)
        _ulCosto = Funcion.Descripcion_Tabla("ULTIMOCOSTO", "PRODUCTOS", "CODPRODUCTO", 2, EmpCodigo)
        _cosProm = Funcion.Descripcion_Tabla("COSTOPP", "PRODUCTOS", "CODPRODUCTO", 2, EmpCodigo)
        agregarDetalle_Debito(2, cLargoN, _ulCosto, _cosProm, TxtMoneda71.Text, 0)
        _ulCosto = Funcion.Descripcion_Tabla("ULTIMOCOSTO", "PRODUCTOS", "CODPRODUCTO", 3, EmpCodigo)
        _cosProm = Funcion.Descripcion_Tabla("COSTOPP", "PRODUCTOS", "CODPRODUCTO", 3, EmpCodigo)
        agregarDetalle_Debito(3, cCortadoN, _ulCosto, _cosProm, TxtMoneda72.Text, 0)
        _ulCosto = Funcion.Descripcion_Tabla("ULTIMOCOSTO", "PRODUCTOS", "CODPRODUCTO", 4, EmpCodigo)
        _cosProm = Funcion.Descripcion_Tabla("COSTOPP", "PRODUCTOS", "CODPRODUCTO", 4, EmpCodigo)
        agregarDetalle_Debito(4, cCLN, _ulCosto, _cosProm, TxtMoneda73.Text, 0)
        _ulCosto = Funcion.Descripcion_Tabla("ULTIMOCOSTO", "PRODUCTOS", "CODPRODUCTO", 5, EmpCodigo)
        _cosProm = Funcion.Descripcion_Tabla("COSTOPP", "PRODUCTOS", "CODPRODUCTO", 5, EmpCodigo)
        agregarDetalle_Debito(5, cCapuN, _ulCosto, _cosProm, TxtMoneda74.Text, 0)
        ' Row code and lookup key differ here: row 36 is added with the costs of product 10, and
        ' row 37 below with those of product 11.
        _ulCosto = Funcion.Descripcion_Tabla("ULTIMOCOSTO", "PRODUCTOS", "CODPRODUCTO", 10, EmpCodigo)
        _cosProm = Funcion.Descripcion_Tabla("COSTOPP", "PRODUCTOS", "CODPRODUCTO", 10, EmpCodigo)
        agregarDetalle_Debito(36, cLecheN, _ulCosto, _cosProm, TxtMoneda75.Text, 0)
        _ulCosto = Funcion.Descripcion_Tabla("ULTIMOCOSTO", "PRODUCTOS", "CODPRODUCTO", 11, EmpCodigo)
        _cosProm = Funcion.Descripcion_Tabla("COSTOPP", "PRODUCTOS", "CODPRODUCTO", 11, EmpCodigo)
        agregarDetalle_Debito(37, cChocoN, _ulCosto, _cosProm, TxtMoneda76.Text, 0)
        _ulCosto = Funcion.Descripcion_Tabla("ULTIMOCOSTO", "PRODUCTOS", "CODPRODUCTO", 6, EmpCodigo)
        _cosProm = Funcion.Descripcion_Tabla("COSTOPP", "PRODUCTOS", "CODPRODUCTO", 6, EmpCodigo)
        agregarDetalle_Debito(6, cCocidoN, _ulCosto, _cosProm, TxtMoneda77.Text, 0)

        '---------------------------,,Blancasss
        _ulCosto = Funcion.Descripcion_Tabla("ULTIMOCOSTO", "PRODUCTOS", "CODPRODUCTO", 1, EmpCodigo)
        _cosProm = Funcion.Descripcion_Tabla("COSTOPP", "PRODUCTOS", "CODPRODUCTO", 1, EmpCodigo)
        ' This group repeats the lookups of the first one, so row codes 20 to 24 get the costs of
        ' products 1 to 5, and rows 30, 31 and 32 get those of products 10, 11 and 6.
        agregarDetalle_Debito(20, cCortoB, _ulCosto, _cosProm, TxtMoneda129.Text, 0)
        _ulCosto = Funcion.Descripcion_Tabla("ULTIMOCOSTO", "PRODUCTOS", "CODPRODUCTO", 2, EmpCodigo)
        _cosProm = Funcion.Descripcion_Tabla("COSTOPP", "PRODUCTOS", "CODPRODUCTO", 2, EmpCodigo)
        agregarDetalle_Debito(21, cLargoB, _ulCosto, _cosProm, TxtMoneda130.Text, 0)
        _ulCosto = Funcion.Descripcion_Tabla("ULTIMOCOSTO", "PRODUCTOS", "CODPRODUCTO", 3, EmpCodigo)
        _cosProm = Funcion.Descripcion_Tabla("COSTOPP", "PRODUCTOS", "CODPRODUCTO", 3, EmpCodigo)
        agregarDetalle_Debito(22, cCortadoB, _ulCosto, _cosProm, TxtMoneda131.Text, 0)
        _ulCosto = Funcion.Descripcion_Tabla("ULTIMOCOSTO", "PRODUCTOS", "CODPRODUCTO", 4, EmpCodigo)
        _cosProm = Funcion.Descripcion_Tabla("COSTOPP", "PRODUCTOS", "CODPRODUCTO", 4, EmpCodigo)
        agregarDetalle_Debito(23, cCLB, _ulCosto, _cosProm, TxtMoneda132.Text, 0)
        _ulCosto = Funcion.Descripcion_Tabla("ULTIMOCOSTO", "PRODUCTOS", "CODPRODUCTO", 5, EmpCodigo)
        _cosProm = Funcion.Descripcion_Tabla("COSTOPP", "PRODUCTOS", "CODPRODUCTO", 5, EmpCodigo)
        agregarDetalle_Debito(24, cCapuB, _ulCosto, _cosProm, TxtMoneda133.Text, 0)
        _ulCosto = Funcion.Descripcion_Tabla("ULTIMOCOSTO", "PRODUCTOS", "CODPRODUCTO", 10, EmpCodigo)
        _cosProm = Funcion.Descripcion_Tabla("COSTOPP", "PRODUCTOS", "CODPRODUCTO", 10, EmpCodigo)
        agregarDetalle_Debito(30, cLecheB, _ulCosto, _cosProm, TxtMoneda134.Text, 0)
        _ulCosto = Funcion.Descripcion_Tabla("ULTIMOCOSTO", "PRODUCTOS", "CODPRODUCTO", 11, EmpCodigo)
        _cosProm = Funcion.Descripcion_Tabla("COSTOPP", "PRODUCTOS", "CODPRODUCTO", 11, EmpCodigo)
        agregarDetalle_Debito(31, cChocoB, _ulCosto, _cosProm, TxtMoneda135.Text, 0)
        _ulCosto = Funcion.Descripcion_Tabla("ULTIMOCOSTO", "PRODUCTOS", "CODPRODUCTO", 6, EmpCodigo)
        _cosProm = Funcion.Descripcion_Tabla("COSTOPP", "PRODUCTOS", "CODPRODUCTO", 6, EmpCodigo)
        agregarDetalle_Debito(32, cCocidoB, _ulCosto, _cosProm, TxtMoneda136.Text, 0)
        '-------------'Grano
        _ulCosto = Funcion.Descripcion_Tabla("ULTIMOCOSTO", "PRODUCTOS", "CODPRODUCTO", 1, EmpCodigo)
        _cosProm = Funcion.Descripcion_Tabla("COSTOPP", "PRODUCTOS", "CODPRODUCTO", 1, EmpCodigo)
        ' Same pattern again: rows 25 to 29 take the costs of products 1 to 5, and rows 33, 34 and
        ' 35 take those of products 10, 11 and 6.
        agregarDetalle_Debito(25, cCortoG, _ulCosto, _cosProm, TxtMoneda137.Text, 0)
        _ulCosto = Funcion.Descripcion_Tabla("ULTIMOCOSTO", "PRODUCTOS", "CODPRODUCTO", 2, EmpCodigo)
        _cosProm = Funcion.Descripcion_Tabla("COSTOPP", "PRODUCTOS", "CODPRODUCTO", 2, EmpCodigo)
        agregarDetalle_Debito(26, cLargoG, _ulCosto, _cosProm, TxtMoneda138.Text, 0)
        _ulCosto = Funcion.Descripcion_Tabla("ULTIMOCOSTO", "PRODUCTOS", "CODPRODUCTO", 3, EmpCodigo)
        _cosProm = Funcion.Descripcion_Tabla("COSTOPP", "PRODUCTOS", "CODPRODUCTO", 3, EmpCodigo)
        agregarDetalle_Debito(27, cCortadoG, _ulCosto, _cosProm, TxtMoneda139.Text, 0)
        _ulCosto = Funcion.Descripcion_Tabla("ULTIMOCOSTO", "PRODUCTOS", "CODPRODUCTO", 4, EmpCodigo)
        _cosProm = Funcion.Descripcion_Tabla("COSTOPP", "PRODUCTOS", "CODPRODUCTO", 4, EmpCodigo)
        agregarDetalle_Debito(28, cCLG, _ulCosto, _cosProm, TxtMoneda140.Text, 0)
        _ulCosto = Funcion.Descripcion_Tabla("ULTIMOCOSTO", "PRODUCTOS", "CODPRODUCTO", 5, EmpCodigo)
        _cosProm = Funcion.Descripcion_Tabla("COSTOPP", "PRODUCTOS", "CODPRODUCTO", 5, EmpCodigo)
        agregarDetalle_Debito(29, cCapuG, _ulCosto, _cosProm, TxtMoneda141.Text, 0)
        _ulCosto = Funcion.Descripcion_Tabla("ULTIMOCOSTO", "PRODUCTOS", "CODPRODUCTO", 10, EmpCodigo)
        _cosProm = Funcion.Descripcion_Tabla("COSTOPP", "PRODUCTOS", "CODPRODUCTO", 10, EmpCodigo)
        agregarDetalle_Debito(33, cLecheG, _ulCosto, _cosProm, TxtMoneda142.Text, 0)
        _ulCosto = Funcion.Descripcion_Tabla("ULTIMOCOSTO", "PRODUCTOS", "CODPRODUCTO", 11, EmpCodigo)
        _cosProm = Funcion.Descripcion_Tabla("COSTOPP", "PRODUCTOS", "CODPRODUCTO", 11, EmpCodigo)
        agregarDetalle_Debito(34, cChocoG, _ulCosto, _cosProm, TxtMoneda143.Text, 0)
        _ulCosto = Funcion.Descripcion_Tabla("ULTIMOCOSTO", "PRODUCTOS", "CODPRODUCTO", 6, EmpCodigo)
        _cosProm = Funcion.Descripcion_Tabla("COSTOPP", "PRODUCTOS", "CODPRODUCTO", 6, EmpCodigo)
        agregarDetalle_Debito(35, cCocidoG, _ulCosto, _cosProm, TxtMoneda144.Text, 0)
        '----Not
        _ulCosto = Funcion.Descripcion_Tabla("ULTIMOCOSTO", "PRODUCTOS", "CODPRODUCTO", 16, EmpCodigo)
        _cosProm = Funcion.Descripcion_Tabla("COSTOPP", "PRODUCTOS", "CODPRODUCTO", 16, EmpCodigo)
        ' From here on, each row code matches its lookup key; the count is the raw text of a
        ' quantity box rather than a form field.
        agregarDetalle_Debito(16, TxtMoneda67.Text, _ulCosto, _cosProm, TxtMoneda146.Text, 0)
        '-----Expreso
        _ulCosto = Funcion.Descripcion_Tabla("ULTIMOCOSTO", "PRODUCTOS", "CODPRODUCTO", 15, EmpCodigo)
        _cosProm = Funcion.Descripcion_Tabla("COSTOPP", "PRODUCTOS", "CODPRODUCTO", 15, EmpCodigo)
        agregarDetalle_Debito(15, TxtMoneda62.Text, _ulCosto, _cosProm, TxtMoneda147.Text, 0)
        _ulCosto = Funcion.Descripcion_Tabla("ULTIMOCOSTO", "PRODUCTOS", "CODPRODUCTO", 17, EmpCodigo)
        _cosProm = Funcion.Descripcion_Tabla("COSTOPP", "PRODUCTOS", "CODPRODUCTO", 17, EmpCodigo)
        agregarDetalle_Debito(17, TxtMoneda68.Text, _ulCosto, _cosProm, TxtMoneda148.Text, 0)

        _ulCosto = Funcion.Descripcion_Tabla("ULTIMOCOSTO", "PRODUCTOS", "CODPRODUCTO", 14, EmpCodigo)
        _cosProm = Funcion.Descripcion_Tabla("COSTOPP", "PRODUCTOS", "CODPRODUCTO", 14, EmpCodigo)
        agregarDetalle_Debito(14, TxtMoneda66.Text, _ulCosto, _cosProm, TxtMoneda149.Text, 0)

        _ulCosto = Funcion.Descripcion_Tabla("ULTIMOCOSTO", "PRODUCTOS", "CODPRODUCTO", 13, EmpCodigo)
        _cosProm = Funcion.Descripcion_Tabla("COSTOPP", "PRODUCTOS", "CODPRODUCTO", 13, EmpCodigo)
        agregarDetalle_Debito(13, TxtMoneda69.Text, _ulCosto, _cosProm, TxtMoneda150.Text, 0)

        'Agregado 08.7.16
        _ulCosto = Funcion.Descripcion_Tabla("ULTIMOCOSTO", "PRODUCTOS", "CODPRODUCTO", 19, EmpCodigo)
        _cosProm = Funcion.Descripcion_Tabla("COSTOPP", "PRODUCTOS", "CODPRODUCTO", 19, EmpCodigo)
        ' Row 19 follows the same pattern, with TxtMoneda151 as the count and TxtMoneda152 as the
        ' price.
        agregarDetalle_Debito(19, TxtMoneda151.Text, _ulCosto, _cosProm, TxtMoneda152.Text, 0)

        _ulCosto = Funcion.Descripcion_Tabla("ULTIMOCOSTO", "PRODUCTOS", "CODPRODUCTO", 8, EmpCodigo)
        _cosProm = Funcion.Descripcion_Tabla("COSTOPP", "PRODUCTOS", "CODPRODUCTO", 8, EmpCodigo)
        ' Rows 8, 9 and 7 take their count from grNescafe, grBelen and grGrano and their price
        ' from the fields _PreNesc, _PreBelen and _PreGrano instead of a price box.
        agregarDetalle_Debito(8, grNescafe, _ulCosto, _cosProm, _PreNesc, 0)

        _ulCosto = Funcion.Descripcion_Tabla("ULTIMOCOSTO", "PRODUCTOS", "CODPRODUCTO", 9, EmpCodigo)
        _cosProm = Funcion.Descripcion_Tabla("COSTOPP", "PRODUCTOS", "CODPRODUCTO", 9, EmpCodigo)
        agregarDetalle_Debito(9, grBelen, _ulCosto, _cosProm, _PreBelen, 0)

        _ulCosto = Funcion.Descripcion_Tabla("ULTIMOCOSTO", "PRODUCTOS", "CODPRODUCTO", 7, EmpCodigo)
        _cosProm = Funcion.Descripcion_Tabla("COSTOPP", "PRODUCTOS", "CODPRODUCTO", 7, EmpCodigo)
        agregarDetalle_Debito(7, grGrano, _ulCosto, _cosProm, _PreGrano, 0)

        _ulCosto = Funcion.Descripcion_Tabla("ULTIMOCOSTO", "PRODUCTOS", "CODPRODUCTO", 65, EmpCodigo)
        _cosProm = Funcion.Descripcion_Tabla("COSTOPP", "PRODUCTOS", "CODPRODUCTO", 65, EmpCodigo)
        ' Rows 65 to 69 use lookup keys equal to their row codes, and each takes a count field and
        ' a price box's text.
        agregarDetalle_Debito(65, cCafeNAg, _ulCosto, _cosProm, TxtMoneda155.Text, 0)

        _ulCosto = Funcion.Descripcion_Tabla("ULTIMOCOSTO", "PRODUCTOS", "CODPRODUCTO", 66, EmpCodigo)
        _cosProm = Funcion.Descripcion_Tabla("COSTOPP", "PRODUCTOS", "CODPRODUCTO", 66, EmpCodigo)
        agregarDetalle_Debito(66, cCafeGAg, _ulCosto, _cosProm, TxtMoneda155.Text, 0)

        _ulCosto = Funcion.Descripcion_Tabla("ULTIMOCOSTO", "PRODUCTOS", "CODPRODUCTO", 67, EmpCodigo)
        _cosProm = Funcion.Descripcion_Tabla("COSTOPP", "PRODUCTOS", "CODPRODUCTO", 67, EmpCodigo)
        agregarDetalle_Debito(67, cLecheAg, _ulCosto, _cosProm, TxtMoneda157.Text, 0)

        _ulCosto = Funcion.Descripcion_Tabla("ULTIMOCOSTO", "PRODUCTOS", "CODPRODUCTO", 68, EmpCodigo)
        _cosProm = Funcion.Descripcion_Tabla("COSTOPP", "PRODUCTOS", "CODPRODUCTO", 68, EmpCodigo)
        agregarDetalle_Debito(68, cChocoAg, _ulCosto, _cosProm, TxtMoneda180.Text, 0)

        _ulCosto = Funcion.Descripcion_Tabla("ULTIMOCOSTO", "PRODUCTOS", "CODPRODUCTO", 69, EmpCodigo)
        _cosProm = Funcion.Descripcion_Tabla("COSTOPP", "PRODUCTOS", "CODPRODUCTO", 69, EmpCodigo)
        agregarDetalle_Debito(69, cCocidoAg, _ulCosto, _cosProm, TxtMoneda182.Text, 0)


        ' Each price text is normalised before Val: every dot is dropped and the comma becomes the
        ' decimal point. For example, "1.250,75" becomes "1250.75", which Val reads as 1250.75;
        ' with a count of 3 the term is 3752.25. Val always reads a dot as the decimal point,
        ' whatever the culture.
        _Total += Val(cCortoN) * Val(TxtMoneda70.Text.Replace(".", "").Replace(",", "."))
        _Total += Val(cLargoN) * Val(TxtMoneda71.Text.Replace(".", "").Replace(",", "."))
        _Total += Val(cCortadoN) * Val(TxtMoneda72.Text.Replace(".", "").Replace(",", "."))
        _Total += Val(cCLN) * Val(TxtMoneda73.Text.Replace(".", "").Replace(",", "."))
        _Total += Val(cCapuN) * Val(TxtMoneda74.Text.Replace(".", "").Replace(",", "."))
        _Total += Val(cChocoN) * Val(TxtMoneda76.Text.Replace(".", "").Replace(",", "."))
        _Total += Val(cCocidoN) * Val(TxtMoneda77.Text.Replace(".", "").Replace(",", "."))
        ' The order of terms differs from the detail calls above (Leche after Cocido); this has no
        ' effect because the terms are only summed.
        _Total += Val(cLecheN) * Val(TxtMoneda75.Text.Replace(".", "").Replace(",", ".")) 'agregado 04.10.14
        '-----------Blancassssssssssss
        _Total += Val(cCortoB) * Val(TxtMoneda129.Text.Replace(".", "").Replace(",", "."))
        _Total += Val(cLargoB) * Val(TxtMoneda130.Text.Replace(".", "").Replace(",", "."))
        _Total += Val(cCortadoB) * Val(TxtMoneda131.Text.Replace(".", "").Replace(",", "."))
        _Total += Val(cCLB) * Val(TxtMoneda132.Text.Replace(".", "").Replace(",", "."))
        _Total += Val(cCapuB) * Val(TxtMoneda133.Text.Replace(".", "").Replace(",", "."))
        _Total += Val(cChocoB) * Val(TxtMoneda135.Text.Replace(".", "").Replace(",", "."))
        _Total += Val(cCocidoB) * Val(TxtMoneda136.Text.Replace(".", "").Replace(",", "."))
        _Total += Val(cLecheB) * Val(TxtMoneda134.Text.Replace(".", "").Replace(",", "."))
        '' Grano
        _Total += Val(cCortoG) * Val(TxtMoneda137.Text.Replace(".", "").Replace(",", "."))
        _Total += Val(cLargoG) * Val(TxtMoneda138.Text.Replace(".", "").Replace(",", "."))
        _Total += Val(cCortadoG) * Val(TxtMoneda139.Text.Replace(".", "").Replace(",", "."))
        _Total += Val(cCLG) * Val(TxtMoneda140.Text.Replace(".", "").Replace(",", "."))
        _Total += Val(cCapuG) * Val(TxtMoneda141.Text.Replace(".", "").Replace(",", "."))
        _Total += Val(cChocoG) * Val(TxtMoneda143.Text.Replace(".", "").Replace(",", "."))
        _Total += Val(cCocidoG) * Val(TxtMoneda144.Text.Replace(".", "").Replace(",", "."))
        _Total += Val(cLecheG) * Val(TxtMoneda142.Text.Replace(".", "").Replace(",", "."))

        ' These quantity boxes lose their dots and have the decimal comma turned into a dot, so
        ' "2,5" counts as 2.5.
        _Total += Val(TxtMoneda62.Text.Replace(".", "").Replace(",", ".")) * Val(TxtMoneda147.Text.Replace(".", "").Replace(",", "."))
        _Total += Val(TxtMoneda66.Text.Replace(".", "").Replace(",", ".")) * Val(TxtMoneda149.Text.Replace(".", "").Replace(",", "."))
        _Total += Val(TxtMoneda67.Text.Replace(".", "").Replace(",", ".")) * Val(TxtMoneda146.Text.Replace(".", "").Replace(",", "."))
        _Total += Val(TxtMoneda68.Text.Replace(".", "").Replace(",", ".")) * Val(TxtMoneda148.Text.Replace(".", "").Replace(",", ".")) 'Agregado 04.07.16
        _Total += Val(TxtMoneda69.Text.Replace(".", "").Replace(",", ".")) * Val(TxtMoneda150.Text.Replace(".", "").Replace(",", "."))
        ' TxtMoneda151 times TxtMoneda152 is the row 19 term. Here both factors go through the
        ' same dot and comma normalisation.
        _Total += Val(TxtMoneda151.Text.Replace(".", "").Replace(",", ".")) * Val(TxtMoneda152.Text.Replace(".", "").Replace(",", "."))
        ' The Ag terms use count fields again; only the price side is normalised.
        _Total += Val(cCafeNAg) * Val(TxtMoneda155.Text.Replace(".", "").Replace(",", "."))
        _Total += Val(cCafeGAg) * Val(TxtMoneda155.Text.Replace(".", "").Replace(",", "."))
        _Total += Val(cLecheAg) * Val(TxtMoneda157.Text.Replace(".", "").Replace(",", "."))
        _Total += Val(cChocoAg) * Val(TxtMoneda180.Text.Replace(".", "").Replace(",", "."))
        _Total += Val(cCocidoAg) * Val(TxtMoneda182.Text.Replace(".", "").Replace(",", "."))

        ' Tot is a String, so each Double product is turned into text with the current culture's
        ' format when it is assigned. Those display boxes may show a comma decimal even though the
        ' figure was computed with a dot.
        Dim Tot As String

        ' Each subtotal is computed again from the same factors as its term in _Total rather than
        ' read back from it, so a change to a price box or count must be made in both places. Only
        ' the N, B and G rows get a subtotal box.
        Tot = Val(cCortoN) * Val(TxtMoneda70.Text.Replace(".", "").Replace(",", "."))
        TxtMoneda145.Text = Tot
        Tot = Val(cLargoN) * Val(TxtMoneda71.Text.Replace(".", "").Replace(",", "."))
        TxtMoneda188.Text = Tot
        Tot = Val(cCortadoN) * Val(TxtMoneda72.Text.Replace(".", "").Replace(",", "."))
        TxtMoneda187.Text = Tot
        Tot = Val(cCLN) * Val(TxtMoneda73.Text.Replace(".", "").Replace(",", "."))
        TxtMoneda186.Text = Tot
        Tot = Val(cCapuN) * Val(TxtMoneda74.Text.Replace(".", "").Replace(",", "."))
        TxtMoneda185.Text = Tot
        Tot = Val(cLecheN) * Val(TxtMoneda75.Text.Replace(".", "").Replace(",", "."))
        TxtMoneda184.Text = Tot
        Tot = Val(cChocoN) * Val(TxtMoneda76.Text.Replace(".", "").Replace(",", "."))
        TxtMoneda153.Text = Tot
        Tot = Val(cCocidoN) * Val(TxtMoneda77.Text.Replace(".", "").Replace(",", "."))
        TxtMoneda183.Text = Tot
        '---------------Blancasss
        Tot = Val(cCortoB) * Val(TxtMoneda129.Text.Replace(".", "").Replace(",", "."))
        TxtMoneda204.Text = Tot
        Tot = Val(cLargoB) * Val(TxtMoneda130.Text.Replace(".", "").Replace(",", "."))
        TxtMoneda203.Text = Tot
        Tot = Val(cCortadoB) * Val(TxtMoneda131.Text.Replace(".", "").Replace(",", "."))
        TxtMoneda202.Text = Tot
        Tot = Val(cCLB) * Val(TxtMoneda132.Text.Replace(".", "").Replace(",", "."))
        TxtMoneda201.Text = Tot
        Tot = Val(cCapuB) * Val(TxtMoneda133.Text.Replace(".", "").Replace(",", "."))
        TxtMoneda200.Text = Tot

        Tot = Val(cLecheB) * Val(TxtMoneda134.Text.Replace(".", "").Replace(",", "."))
        TxtMoneda199.Text = Tot
        Tot = Val(cChocoB) * Val(TxtMoneda135.Text.Replace(".", "").Replace(",", "."))
        TxtMoneda197.Text = Tot
        Tot = Val(cCocidoB) * Val(TxtMoneda136.Text.Replace(".", "").Replace(",", "."))
        TxtMoneda198.Text = Tot
        '---------Grano
        Tot = Val(cCortoG) * Val(TxtMoneda137.Text.Replace(".", "").Replace(",", "."))
        TxtMoneda196.Text = Tot
        Tot = Val(cLargoG) * Val(TxtMoneda138.Text.Replace(".", "").Replace(",", "."))
        TxtMoneda195.Text = Tot
        Tot = Val(cCortadoG) * Val(TxtMoneda139.Text.Replace(".", "").Replace(",", "."))
        TxtMoneda194.Text = Tot
        Tot = Val(cCLG) * Val(TxtMoneda140.Text.Replace(".", "").Replace(",", "."))
        TxtMoneda193.Text = Tot
        Tot = Val(cCapuG) * Val(TxtMoneda141.Text.Replace(".", "").Replace(",", "."))
        TxtMoneda192.Text = Tot
        Tot = Val(cLecheG) * Val(TxtMoneda142.Text.Replace(".", "").Replace(",", "."))
        TxtMoneda191.Text = Tot
        Tot = Val(cChocoG) * Val(TxtMoneda143.Text.Replace(".", "").Replace(",", "."))
        TxtMoneda189.Text = Tot
        Tot = Val(cCocidoG) * Val(TxtMoneda144.Text.Replace(".", "").Replace(",", "."))
        TxtMoneda190.Text = Tot


        ' These hold the mora amounts carried over from the current box values; both stay 0 when
        ' there are no mora rows.
        Dim MontoMoraTmp As Double = 0
        Dim MontoGravadaMoraTmp As Double = 0

        ' The Nothing test comes first so that Rows is never read on a missing grid; an existing
        ' grid with no rows also leaves both amounts at 0.
        If Not dgdetallemora Is Nothing Then
            If dgdetallemora.Rows.Count > 0 Then
                ' This read must happen before the total is written into TxtMoneda51 below, since
                ' that write replaces the box content the mora amount is taken from.
                MontoMoraTmp = MontoMoraTmp + TxtMoneda51.TxtMonedaBase
                MontoGravadaMoraTmp = MontoGravadaMoraTmp + TxtMoneda52.TxtMonedaBase
            End If
        End If


        ' The Double _Total is converted to text on assignment; TextoSQL is then applied to that
        ' text before TxtMonedaBase is read back.
        TxtMoneda51.Text = _Total
        TxtMoneda51.TextoSQL(TxtMoneda51.Text)
        ' The carried mora amount is added to what TxtMonedaBase holds after TextoSQL. With no
        ' mora rows, MontoMoraTmp is 0 and the box keeps just that base value.
        TxtMoneda51.Text = TxtMoneda51.TxtMonedaBase + MontoMoraTmp
        ' The Validated handler is called directly with Nothing for both sender and event
        ' arguments, so its logic runs here without a real validation event.
        TxtMoneda51_Validated(Nothing, Nothing)
        ' TextoText is applied to both boxes to reformat their displayed text. TxtMoneda52 is
        ' reformatted even though this method does not write a new value into it.
        TxtMoneda51.TextoText(TxtMoneda51.Text)
        TxtMoneda52.TextoText(TxtMoneda52.Text)
    End Sub


#End Region

End Class
End Namespace

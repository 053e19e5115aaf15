' Builds the detail lines of a debit note from the form's quantity and price boxes, then sets its
' grand total. Cargar_DetVentasCopia first runs Cantidades and GramosCafe and turns empty money
' boxes into zero. For each item it reads the last cost and the average cost of a product from
' PRODUCTOS and passes them, with a quantity and a unit price, to agregarDetalle_Debito. It then
' sums quantity times price into _Total and writes per-item subtotals into display boxes. It adds
' a late charge when the late-charge grid has rows and pushes the result through TxtMoneda51's
' TextoSQL, its Validated handler and TextoText. The fields _ulCosto, _cosProm and _Total live on
' the class and are reset to zero at the start of every call.
Namespace Stock
Partial Public Class Debitos_FacturacionElectronica
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' The work has three phases in a fixed order: add one detail line per item, recompute the
    ''' money total from the same boxes, then set the total box. Every quantity field read below,
    ''' such as cCortoN or grNescafe, is read only after Cantidades and GramosCafe have run at the
    ''' top. The detail lines and the total are worked out separately, so a change to one item's
    ''' quantity or price box has to be made in both phases.
    ''' </summary>
    Private Sub Cargar_DetVentasCopia()

        Cantidades()
        GramosCafe()
        _ulCosto = 0
        _cosProm = 0
        _Total = 0
        ' Only controls placed directly in GroupBox11 are visited, not ones nested in inner
        ' containers. An empty TxtMoneda gets the text "0" through VB's implicit number-to-string
        ' conversion. Without this, CDec on an empty box would throw an InvalidCastException, and
        ' the detail calls below would stop partway.
        For Each ctrl As Control In GroupBox11.Controls
            If TypeOf ctrl Is TxtMoneda.TxtMoneda Then
                If ctrl.Text = "" Then
                    ctrl.Text = 0
                End If
            End If
        Next

        ' Each item follows the same three-line pattern. ULTIMOCOSTO and COSTOPP are looked up for
        ' a CODPRODUCTO under EmpCodigo and kept in _ulCosto and _cosProm. agregarDetalle_Debito
        ' then receives the detail code, the quantity as Decimal, both costs, the unit price text
        ' and a final 0. The two cost fields are overwritten on every item, so each call sees only
        ' its own lookup.
        _ulCosto = funcion.Descripcion_Tabla("ULTIMOCOSTO", "PRODUCTOS", "CODPRODUCTO", 1, EmpCodigo)
        _cosProm = funcion.Descripcion_Tabla("COSTOPP", "PRODUCTOS", "CODPRODUCTO", 1, EmpCodigo)
        agregarDetalle_Debito(1, CDec(cCortoN), _ulCosto, _cosProm, TxtMoneda70.Text, 0)
        _ulCosto = funcion.Descripcion_Tabla("ULTIMOCOSTO", "PRODUCTOS", "CODPRODUCTO", 2, EmpCodigo)
        _cosProm = funcion.Descripcion_Tabla("COSTOPP", "PRODUCTOS", "CODPRODUCTO", 2, EmpCodigo)
        agregarDetalle_Debito(2, CDec(cLargoN), _ulCosto, _cosProm, TxtMoneda71.Text, 0)
        _ulCosto = funcion.Descripcion_Tabla("ULTIMOCOSTO", "PRODUCTOS", "CODPRODUCTO", 3, EmpCodigo)
        _cosProm = funcion.Descripcion_Tabla("COSTOPP", "PRODUCTOS", "CODPRODUCTO", 3, EmpCodigo)
        agregarDetalle_Debito(3, CDec(cCortadoN), _ulCosto, _cosProm, TxtMoneda72.Text, 0)
        _ulCosto = funcion.Descripcion_Tabla("ULTIMOCOSTO", "PRODUCTOS", "CODPRODUCTO", 4, EmpCodigo)
        _cosProm = funcion.Descripcion_Tabla("COSTOPP", "PRODUCTOS", "CODPRODUCTO", 4, EmpCodigo)
        agregarDetalle_Debito(4, CDec(cCLN), _ulCosto, _cosProm, TxtMoneda73.Text, 0)
        _ulCosto = funcion.Descripcion_Tabla("ULTIMOCOSTO", "PRODUCTOS", "CODPRODUCTO", 5, EmpCodigo)
        _cosProm = funcion.Descripcion_Tabla("COSTOPP", "PRODUCTOS", "CODPRODUCTO", 5, EmpCodigo)
        agregarDetalle_Debito(5, CDec(cCapuN), _ulCosto, _cosProm, TxtMoneda74.Text, 0)
        _ulCosto = funcion.Descripcion_Tabla("ULTIMOCOSTO", "PRODUCTOS", "CODPRODUCTO", 10, EmpCodigo)
        _cosProm = funcion.Descripcion_Tabla("COSTOPP", "PRODUCTOS", "CODPRODUCTO", 10, EmpCodigo)
        ' The detail code and the looked-up product can differ. Here the line is added under code
        ' 36, while its costs come from product 10. Likewise code 37 below takes the costs of
        ' product 11.
        agregarDetalle_Debito(36, CDec(cLecheN), _ulCosto, _cosProm, TxtMoneda75.Text, 0)
        _ulCosto = funcion.Descripcion_Tabla("ULTIMOCOSTO", "PRODUCTOS", "CODPRODUCTO", 11, EmpCodigo)
        _cosProm = funcion.Descripcion_Tabla("COSTOPP", "PRODUCTOS", "CODPRODUCTO", 11, EmpCodigo)
        agregarDetalle_Debito(37, CDec(cChocoN), _ulCosto, _cosProm, TxtMoneda76.Text, 0)

        _ulCosto = funcion.Descripcion_Tabla("ULTIMOCOSTO", "PRODUCTOS", "CODPRODUCTO", 6, EmpCodigo)
        _cosProm = funcion.Descripcion_Tabla("COSTOPP", "PRODUCTOS", "CODPRODUCTO", 6, EmpCodigo)
        agregarDetalle_Debito(6, CDec(cCocidoN), _ulCosto, _cosProm, TxtMoneda77.Text, 0)

        ' This second block reuses the costs of products 1 to 6, 10 and 11 but adds its lines
        ' under codes 20 to 24 and 30 to 32. For example, cCortoB is added as code 20 with the
        ' costs of product 1. Its prices come from TxtMoneda129 to TxtMoneda136.
        _ulCosto = funcion.Descripcion_Tabla("ULTIMOCOSTO", "PRODUCTOS", "CODPRODUCTO", 1, EmpCodigo)
        _cosProm = funcion.Descripcion_Tabla("COSTOPP", "PRODUCTOS", "CODPRODUCTO", 1, EmpCodigo)
        agregarDetalle_Debito(20, CDec(cCortoB), _ulCosto, _cosProm, TxtMoneda129.Text, 0)
        _ulCosto = funcion.Descripcion_Tabla("ULTIMOCOSTO", "PRODUCTOS", "CODPRODUCTO", 2, EmpCodigo)
        _cosProm = funcion.Descripcion_Tabla("COSTOPP", "PRODUCTOS", "CODPRODUCTO", 2, EmpCodigo)
        agregarDetalle_Debito(21, CDec(cLargoB), _ulCosto, _cosProm, TxtMoneda130.Text, 0)
        _ulCosto = funcion.Descripcion_Tabla("ULTIMOCOSTO", "PRODUCTOS", "CODPRODUCTO", 3, EmpCodigo)
        _cosProm = funcion.Descripcion_Tabla("COSTOPP", "PRODUCTOS", "CODPRODUCTO", 3, EmpCodigo)
        agregarDetalle_Debito(22, CDec(cCortadoB), _ulCosto, _cosProm, TxtMoneda131.Text, 0)
        _ulCosto = funcion.Descripcion_Tabla("ULTIMOCOSTO", "PRODUCTOS", "CODPRODUCTO", 4, EmpCodigo)
        _cosProm = funcion.Descripcion_Tabla("COSTOPP", "PRODUCTOS", "CODPRODUCTO", 4, EmpCodigo)
        agregarDetalle_Debito(23, CDec(cCLB), _ulCosto, _cosProm, TxtMoneda132.Text, 0)
        _ulCosto = funcion.Descripcion_Tabla("ULTIMOCOSTO", "PRODUCTOS", "CODPRODUCTO", 5, EmpCodigo)
        _cosProm = funcion.Descripcion_Tabla("COSTOPP", "PRODUCTOS", "CODPRODUCTO", 5, EmpCodigo)
        agregarDetalle_Debito(24, CDec(cCapuB), _ulCosto, _cosProm, TxtMoneda133.Text, 0)
        _ulCosto = funcion.Descripcion_Tabla("ULTIMOCOSTO", "PRODUCTOS", "CODPRODUCTO", 10, EmpCodigo)
        _cosProm = funcion.Descripcion_Tabla("COSTOPP", "PRODUCTOS", "CODPRODUCTO", 10, EmpCodigo)
        agregarDetalle_Debito(30, CDec(cLecheB), _ulCosto, _cosProm, TxtMoneda134.Text, 0)
        _ulCosto = funcion.Descripcion_Tabla("ULTIMOCOSTO", "PRODUCTOS", "CODPRODUCTO", 11, EmpCodigo)
        _cosProm = funcion.Descripcion_Tabla("COSTOPP", "PRODUCTOS", "CODPRODUCTO", 11, EmpCodigo)
        agregarDetalle_Debito(31, CDec(cChocoB), _ulCosto, _cosProm, TxtMoneda135.Text, 0)
        _ulCosto = funcion.Descripcion_Tabla("ULTIMOCOSTO", "PRODUCTOS", "CODPRODUCTO", 6, EmpCodigo)
        _cosProm = funcion.Descripcion_Tabla("COSTOPP", "PRODUCTOS", "CODPRODUCTO", 6, EmpCodigo)
        agregarDetalle_Debito(32, CDec(cCocidoB), _ulCosto, _cosProm, TxtMoneda136.Text, 0)

        ' The third block repeats the same product costs under codes 25 to 29 and 33 to 35, with
        ' prices from TxtMoneda137 to TxtMoneda144.
        _ulCosto = funcion.Descripcion_Tabla("ULTIMOCOSTO", "PRODUCTOS", "CODPRODUCTO", 1, EmpCodigo)
        _cosProm = funcion.Descripcion_Tabla("COSTOPP", "PRODUCTOS", "CODPRODUCTO", 1, EmpCodigo)
        agregarDetalle_Debito(25, CDec(cCortoG), _ulCosto, _cosProm, TxtMoneda137.Text, 0)
        _ulCosto = funcion.Descripcion_Tabla("ULTIMOCOSTO", "PRODUCTOS", "CODPRODUCTO", 2, EmpCodigo)
        _cosProm = funcion.Descripcion_Tabla("COSTOPP", "PRODUCTOS", "CODPRODUCTO", 2, EmpCodigo)
        agregarDetalle_Debito(26, CDec(cLargoG), _ulCosto, _cosProm, TxtMoneda138.Text, 0)
        _ulCosto = funcion.Descripcion_Tabla("ULTIMOCOSTO", "PRODUCTOS", "CODPRODUCTO", 3, EmpCodigo)
        _cosProm = funcion.Descripcion_Tabla("COSTOPP", "PRODUCTOS", "CODPRODUCTO", 3, EmpCodigo)
        agregarDetalle_Debito(27, CDec(cCortadoG), _ulCosto, _cosProm, TxtMoneda139.Text, 0)
        _ulCosto = funcion.Descripcion_Tabla("ULTIMOCOSTO", "PRODUCTOS", "CODPRODUCTO", 4, EmpCodigo)
        _cosProm = funcion.Descripcion_Tabla("COSTOPP", "PRODUCTOS", "CODPRODUCTO", 4, EmpCodigo)
        agregarDetalle_Debito(28, CDec(cCLG), _ulCosto, _cosProm, TxtMoneda140.Text, 0)
        _ulCosto = funcion.Descripcion_Tabla("ULTIMOCOSTO", "PRODUCTOS", "CODPRODUCTO", 5, EmpCodigo)
        _cosProm = funcion.Descripcion_Tabla("COSTOPP", "PRODUCTOS", "CODPRODUCTO", 5, EmpCodigo)
        agregarDetalle_Debito(29, CDec(cCapuG), _ulCosto, _cosProm, TxtMoneda141.Text, 0)
        _ulCosto = funcion.Descripcion_Tabla("ULTIMOCOSTO", "PRODUCTOS", "CODPRODUCTO", 10, EmpCodigo)
        _cosProm = funcion.Descripcion_Tabla("COSTOPP", "PRODUCTOS", "CODPRODUCTO", 10, EmpCodigo)
        agregarDetalle_Debito(33, CDec(cLecheG), _ulCosto, _cosProm, TxtMoneda142.Text, 0)
        _ulCosto = funcion.Descripcion_Tabla("ULTIMOCOSTO", "PRODUCTOS", "CODPRODUCTO", 11, EmpCodigo)
        _cosProm = funcion.Descripcion_Tabla("COSTOPP", "PRODUCTOS", "CODPRODUCTO", 11, EmpCodigo)
        agregarDetalle_Debito(34, CDec(cChocoG), _ulCosto, _cosProm, TxtMoneda143.Text, 0)
        _ulCosto = funcion.Descripcion_Tabla("ULTIMOCOSTO", "PRODUCTOS", "CODPRODUCTO", 6, EmpCodigo)
        _cosProm = funcion.Descripcion_Tabla("COSTOPP", "PRODUCTOS", "CODPRODUCTO", 6, EmpCodigo)
        agregarDetalle_Debito(35, CDec(cCocidoG), _ulCosto, _cosProm, TxtMoneda144.Text, 0)

        ' Here the quantity is typed straight into a box, such as TxtMoneda67 for code 16, and
        ' converted with CDec. For these six items the detail code and the cost product are the
        ' same number.
        _ulCosto = funcion.Descripcion_Tabla("ULTIMOCOSTO", "PRODUCTOS", "CODPRODUCTO", 16, EmpCodigo)
        _cosProm = funcion.Descripcion_Tabla("COSTOPP", "PRODUCTOS", "CODPRODUCTO", 16, EmpCodigo)
        agregarDetalle_Debito(16, CDec(TxtMoneda67.Text), _ulCosto, _cosProm, TxtMoneda148.Text, 0)
        _ulCosto = funcion.Descripcion_Tabla("ULTIMOCOSTO", "PRODUCTOS", "CODPRODUCTO", 15, EmpCodigo)
        _cosProm = funcion.Descripcion_Tabla("COSTOPP", "PRODUCTOS", "CODPRODUCTO", 15, EmpCodigo)
        agregarDetalle_Debito(15, CDec(TxtMoneda62.Text), _ulCosto, _cosProm, TxtMoneda146.Text, 0)
        _ulCosto = funcion.Descripcion_Tabla("ULTIMOCOSTO", "PRODUCTOS", "CODPRODUCTO", 17, EmpCodigo)
        _cosProm = funcion.Descripcion_Tabla("COSTOPP", "PRODUCTOS", "CODPRODUCTO", 17, EmpCodigo)
        agregarDetalle_Debito(17, CDec(TxtMoneda68.Text), _ulCosto, _cosProm, TxtMoneda149.Text, 0)
        _ulCosto = funcion.Descripcion_Tabla("ULTIMOCOSTO", "PRODUCTOS", "CODPRODUCTO", 14, EmpCodigo)
        _cosProm = funcion.Descripcion_Tabla("COSTOPP", "PRODUCTOS", "CODPRODUCTO", 14, EmpCodigo)
        agregarDetalle_Debito(14, CDec(TxtMoneda66.Text), _ulCosto, _cosProm, TxtMoneda147.Text, 0)
        _ulCosto = funcion.Descripcion_Tabla("ULTIMOCOSTO", "PRODUCTOS", "CODPRODUCTO", 13, EmpCodigo)
        _cosProm = funcion.Descripcion_Tabla("COSTOPP", "PRODUCTOS", "CODPRODUCTO", 13, EmpCodigo)
        agregarDetalle_Debito(13, CDec(TxtMoneda69.Text), _ulCosto, _cosProm, TxtMoneda150.Text, 0)
        _ulCosto = funcion.Descripcion_Tabla("ULTIMOCOSTO", "PRODUCTOS", "CODPRODUCTO", 19, EmpCodigo)
        _cosProm = funcion.Descripcion_Tabla("COSTOPP", "PRODUCTOS", "CODPRODUCTO", 19, EmpCodigo)
        agregarDetalle_Debito(19, CDec(TxtMoneda151.Text), _ulCosto, _cosProm, TxtMoneda152.Text, 0)

        ' These three lines take their quantities from grNescafe, grBelen and grGrano and their
        ' prices from _PreNesc, _PreBelen and _PreGrano rather than from a box.
        _ulCosto = funcion.Descripcion_Tabla("ULTIMOCOSTO", "PRODUCTOS", "CODPRODUCTO", 8, EmpCodigo)
        _cosProm = funcion.Descripcion_Tabla("COSTOPP", "PRODUCTOS", "CODPRODUCTO", 8, EmpCodigo)
        agregarDetalle_Debito(8, CDec(grNescafe), _ulCosto, _cosProm, _PreNesc, 0)
        _ulCosto = funcion.Descripcion_Tabla("ULTIMOCOSTO", "PRODUCTOS", "CODPRODUCTO", 9, EmpCodigo)
        _cosProm = funcion.Descripcion_Tabla("COSTOPP", "PRODUCTOS", "CODPRODUCTO", 9, EmpCodigo)
        agregarDetalle_Debito(9, CDec(grBelen), _ulCosto, _cosProm, _PreBelen, 0)
        _ulCosto = funcion.Descripcion_Tabla("ULTIMOCOSTO", "PRODUCTOS", "CODPRODUCTO", 7, EmpCodigo)
        _cosProm = funcion.Descripcion_Tabla("COSTOPP", "PRODUCTOS", "CODPRODUCTO", 7, EmpCodigo)
        agregarDetalle_Debito(7, CDec(grGrano), _ulCosto, _cosProm, _PreGrano, 0)
        ' The codes 65 to 69 items again use matching detail and cost codes. Codes 65 and 66 both
        ' take their unit price from TxtMoneda155.
        _ulCosto = funcion.Descripcion_Tabla("ULTIMOCOSTO", "PRODUCTOS", "CODPRODUCTO", 65, EmpCodigo)
        _cosProm = funcion.Descripcion_Tabla("COSTOPP", "PRODUCTOS", "CODPRODUCTO", 65, EmpCodigo)
        agregarDetalle_Debito(65, CDec(cCafeNAg), _ulCosto, _cosProm, TxtMoneda155.Text, 0)
        _ulCosto = funcion.Descripcion_Tabla("ULTIMOCOSTO", "PRODUCTOS", "CODPRODUCTO", 66, EmpCodigo)
        _cosProm = funcion.Descripcion_Tabla("COSTOPP", "PRODUCTOS", "CODPRODUCTO", 66, EmpCodigo)
        agregarDetalle_Debito(66, CDec(cCafeGAg), _ulCosto, _cosProm, TxtMoneda155.Text, 0)
        _ulCosto = funcion.Descripcion_Tabla("ULTIMOCOSTO", "PRODUCTOS", "CODPRODUCTO", 67, EmpCodigo)
        _cosProm = funcion.Descripcion_Tabla("COSTOPP", "PRODUCTOS", "CODPRODUCTO", 67, EmpCodigo)
        agregarDetalle_Debito(67, CDec(cLecheAg), _ulCosto, _cosProm, TxtMoneda157.Text, 0)
        _ulCosto = funcion.Descripcion_Tabla("ULTIMOCOSTO", "PRODUCTOS", "CODPRODUCTO", 68, EmpCodigo)
        _cosProm = funcion.Descripcion_Tabla("COSTOPP", "PRODUCTOS", "CODPRODUCTO", 68, EmpCodigo)
        agregarDetalle_Debito(68, CDec(cChocoAg), _ulCosto, _cosProm, TxtMoneda180.Text, 0)
        _ulCosto = funcion.Descripcion_Tabla("ULTIMOCOSTO", "PRODUCTOS", "CODPRODUCTO", 69, EmpCodigo)
        _cosProm = funcion.Descripcion_Tabla("COSTOPP", "PRODUCTOS", "CODPRODUCTO", 69, EmpCodigo)
        agregarDetalle_Debito(69, CDec(cCocidoAg), _ulCosto, _cosProm, TxtMoneda182.Text, 0)


        ' Val reads digits only up to the first character it cannot use and knows only the period
        ' as a decimal point. That is why every price loses its thousands dots and has its comma
        ' swapped for a period first. For example, with cCortoN at 3 and TxtMoneda70 showing
        ' "1.500,00", the text becomes "1500.00" and 3 × 1500 = 4500 is added.
        _Total += Val(cCortoN) * Val(TxtMoneda70.Text.Replace(".", "").Replace(",", "."))
        _Total += Val(cLargoN) * Val(TxtMoneda71.Text.Replace(".", "").Replace(",", "."))
        _Total += Val(cCortadoN) * Val(TxtMoneda72.Text.Replace(".", "").Replace(",", "."))
        _Total += Val(cCLN) * Val(TxtMoneda73.Text.Replace(".", "").Replace(",", "."))
        _Total += Val(cCapuN) * Val(TxtMoneda74.Text.Replace(".", "").Replace(",", "."))
        _Total += Val(cChocoN) * Val(TxtMoneda76.Text.Replace(".", "").Replace(",", "."))
        _Total += Val(cCocidoN) * Val(TxtMoneda77.Text.Replace(".", "").Replace(",", "."))
        _Total += Val(cLecheN) * Val(TxtMoneda75.Text.Replace(".", "").Replace(",", "."))

        ' The same sums run for the second and third blocks, each pairing a quantity field with
        ' the price box it was given in the detail phase.
        _Total += Val(cCortoB) * Val(TxtMoneda129.Text.Replace(".", "").Replace(",", "."))
        _Total += Val(cLargoB) * Val(TxtMoneda130.Text.Replace(".", "").Replace(",", "."))
        _Total += Val(cCortadoB) * Val(TxtMoneda131.Text.Replace(".", "").Replace(",", "."))
        _Total += Val(cCLB) * Val(TxtMoneda132.Text.Replace(".", "").Replace(",", "."))
        _Total += Val(cCapuB) * Val(TxtMoneda133.Text.Replace(".", "").Replace(",", "."))
        _Total += Val(cChocoB) * Val(TxtMoneda135.Text.Replace(".", "").Replace(",", "."))
        _Total += Val(cCocidoB) * Val(TxtMoneda136.Text.Replace(".", "").Replace(",", "."))
        _Total += Val(cLecheB) * Val(TxtMoneda134.Text.Replace(".", "").Replace(",", "."))

        _Total += Val(cCortoG) * Val(TxtMoneda137.Text.Replace(".", "").Replace(",", "."))
        _Total += Val(cLargoG) * Val(TxtMoneda138.Text.Replace(".", "").Replace(",", "."))
        _Total += Val(cCortadoG) * Val(TxtMoneda139.Text.Replace(".", "").Replace(",", "."))
        _Total += Val(cCLG) * Val(TxtMoneda140.Text.Replace(".", "").Replace(",", "."))
        _Total += Val(cCapuG) * Val(TxtMoneda141.Text.Replace(".", "").Replace(",", "."))
        _Total += Val(cChocoG) * Val(TxtMoneda143.Text.Replace(".", "").Replace(",", "."))
        _Total += Val(cCocidoG) * Val(TxtMoneda144.Text.Replace(".", "").Replace(",", "."))
        _Total += Val(cLecheG) * Val(TxtMoneda142.Text.Replace(".", "").Replace(",", "."))

        ' These quantity boxes lose their dots and have the decimal comma turned into a dot, so
        ' "12,5" counts as 12.5.
        _Total += Val(TxtMoneda62.Text.Replace(".", "").Replace(",", ".")) * Val(TxtMoneda146.Text.Replace(".", "").Replace(",", "."))
        _Total += Val(TxtMoneda66.Text.Replace(".", "").Replace(",", ".")) * Val(TxtMoneda147.Text.Replace(".", "").Replace(",", "."))
        _Total += Val(TxtMoneda67.Text.Replace(".", "").Replace(",", ".")) * Val(TxtMoneda148.Text.Replace(".", "").Replace(",", "."))
        _Total += Val(TxtMoneda68.Text.Replace(".", "").Replace(",", ".")) * Val(TxtMoneda149.Text.Replace(".", "").Replace(",", "."))
        _Total += Val(TxtMoneda69.Text.Replace(".", "").Replace(",", ".")) * Val(TxtMoneda150.Text.Replace(".", "").Replace(",", "."))
        _Total += Val(TxtMoneda151.Text.Replace(".", "").Replace(",", ".")) * Val(TxtMoneda152.Text.Replace(".", "").Replace(",", "."))

        ' The sum covers the three drink blocks, the six typed-quantity boxes and these five
        ' items. The three gram lines added with _PreNesc, _PreBelen and _PreGrano are not part of
        ' it.
        _Total += Val(cCafeNAg) * Val(TxtMoneda155.Text.Replace(".", "").Replace(",", "."))
        _Total += Val(cCafeGAg) * Val(TxtMoneda155.Text.Replace(".", "").Replace(",", "."))
        _Total += Val(cLecheAg) * Val(TxtMoneda157.Text.Replace(".", "").Replace(",", "."))
        _Total += Val(cChocoAg) * Val(TxtMoneda180.Text.Replace(".", "").Replace(",", "."))
        _Total += Val(cCocidoAg) * Val(TxtMoneda182.Text.Replace(".", "").Replace(",", "."))

        ' Each Double product is stored through a String, so the subtotal box receives the number
        ' in the current culture's default text form, for example 4500 becomes "4500".
        Dim _aux As String

        ' Per-item subtotals are written only for the three drink blocks. The target boxes do not
        ' run in order; for example, the milk line of the first block goes to TxtMoneda184 and the
        ' chocolate line to TxtMoneda153.
        _aux = Val(cCortoN) * Val(TxtMoneda70.Text.Replace(".", "").Replace(",", "."))
        TxtMoneda145.Text = _aux
        _aux = Val(cLargoN) * Val(TxtMoneda71.Text.Replace(".", "").Replace(",", "."))
        TxtMoneda188.Text = _aux
        _aux = Val(cCortadoN) * Val(TxtMoneda72.Text.Replace(".", "").Replace(",", "."))
        TxtMoneda187.Text = _aux
        _aux = Val(cCLN) * Val(TxtMoneda73.Text.Replace(".", "").Replace(",", "."))
        TxtMoneda186.Text = _aux
        _aux = Val(cCapuN) * Val(TxtMoneda74.Text.Replace(".", "").Replace(",", "."))
        TxtMoneda185.Text = _aux
        _aux = Val(cLecheN) * Val(TxtMoneda75.Text.Replace(".", "").Replace(",", "."))
        TxtMoneda184.Text = _aux
        _aux = Val(cChocoN) * Val(TxtMoneda76.Text.Replace(".", "").Replace(",", "."))
        TxtMoneda153.Text = _aux
        _aux = Val(cCocidoN) * Val(TxtMoneda77.Text.Replace(".", "").Replace(",", "."))
        TxtMoneda183.Text = _aux

        _aux = Val(cCortoB) * Val(TxtMoneda129.Text.Replace(".", "").Replace(",", "."))
        TxtMoneda204.Text = _aux
        _aux = Val(cLargoB) * Val(TxtMoneda130.Text.Replace(".", "").Replace(",", "."))
        TxtMoneda203.Text = _aux
        _aux = Val(cCortadoB) * Val(TxtMoneda131.Text.Replace(".", "").Replace(",", "."))
        TxtMoneda202.Text = _aux
        _aux = Val(cCLB) * Val(TxtMoneda132.Text.Replace(".", "").Replace(",", "."))
        TxtMoneda201.Text = _aux
        _aux = Val(cCapuB) * Val(TxtMoneda133.Text.Replace(".", "").Replace(",", "."))
        TxtMoneda200.Text = _aux
        _aux = Val(cLecheB) * Val(TxtMoneda134.Text.Replace(".", "").Replace(",", "."))
        TxtMoneda199.Text = _aux
        _aux = Val(cChocoB) * Val(TxtMoneda135.Text.Replace(".", "").Replace(",", "."))
        TxtMoneda197.Text = _aux
        _aux = Val(cCocidoB) * Val(TxtMoneda136.Text.Replace(".", "").Replace(",", "."))
        TxtMoneda198.Text = _aux

        _aux = Val(cCortoG) * Val(TxtMoneda137.Text.Replace(".", "").Replace(",", "."))
        TxtMoneda196.Text = _aux
        _aux = Val(cLargoG) * Val(TxtMoneda138.Text.Replace(".", "").Replace(",", "."))
        TxtMoneda195.Text = _aux
        _aux = Val(cCortadoG) * Val(TxtMoneda139.Text.Replace(".", "").Replace(",", "."))
        TxtMoneda194.Text = _aux
        _aux = Val(cCLG) * Val(TxtMoneda140.Text.Replace(".", "").Replace(",", "."))
        TxtMoneda193.Text = _aux
        _aux = Val(cCapuG) * Val(TxtMoneda141.Text.Replace(".", "").Replace(",", "."))
        TxtMoneda192.Text = _aux
        _aux = Val(cLecheG) * Val(TxtMoneda142.Text.Replace(".", "").Replace(",", "."))
        TxtMoneda191.Text = _aux
        _aux = Val(cChocoG) * Val(TxtMoneda143.Text.Replace(".", "").Replace(",", "."))
        TxtMoneda189.Text = _aux
        _aux = Val(cCocidoG) * Val(TxtMoneda144.Text.Replace(".", "").Replace(",", "."))
        TxtMoneda190.Text = _aux

        ' Both late-charge amounts start at zero. They change only when the grid exists and has at
        ' least one row, so with a missing or empty grid the total is left as summed.
        Dim _Moras0 As Double = 0
        Dim _Moras As Double = 0
        If Not dgdetallemora Is Nothing Then
            If dgdetallemora.Rows.Count > 0 Then
                ' The value from TextBox52 goes through plain Val, without the dot and comma
                ' replacement used for the price boxes.
                _Moras0 += Val(TextBox52.Text)
                _Moras += TxtMoneda52.TxtMonedaBase
            Else

            End If


        Else

        End If

        ' The Double total is converted to text here and then handed to TextoSQL. The base value
        ' read on the next lines comes from TxtMoneda51 after that call.
        TxtMoneda51.Text = _Total
        TxtMoneda51.TextoSQL(TxtMoneda51.Text)

        ' The late charge of the charge line (TextBox52) is added to the base read after
        ' TextoSQL. For example, a base of 15000 and a _Moras0 of 1200 puts 16200 in the box.
        TxtMoneda51.Text = TxtMoneda51.TxtMonedaBase + _Moras0
        ' The Validated handler is called directly with Nothing for both sender and event
        ' arguments. It therefore has to work without using either of them.
        TxtMoneda51_Validated(Nothing, Nothing)
        ' TextoText runs last, after the handler, on TxtMoneda51 and on the late-charge box
        ' TxtMoneda52.
        TxtMoneda51.TextoText(TxtMoneda51.Text)
        TxtMoneda52.TextoText(TxtMoneda52.Text)

    End Sub

End Class
End Namespace

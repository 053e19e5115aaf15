' Builds the detail rows of a debit from the quantities and prices on the Debitos2 form, then
' works out the money total and the per-row subtotals shown on screen. A single method does all of
' it in a fixed order. First come the helper calls that run before any quantity field is read,
' then the blank-box cleanup. Next, for each product, one cost lookup is followed by one
' agregarDetalle_Debito call, and the arithmetic that fills the subtotal boxes and TxtMoneda51
' comes last. The method shares state with the rest of the partial class through _ulCosto,
' _cosProm and _Total, the quantity fields such as cCortoN and grNescafe, and the price fields
' _PreNesc, _PreBelen and _PreGrano, with costs read from PRODUCTOS for the company in EmpCodigo.
Namespace Stock
Partial Public Class Debitos2
    Inherits Form

    ''' <summary>
    ''' Each call adds a full set of detail rows through agregarDetalle_Debito and replaces the
    ''' on-screen totals rather than adding to them, because _Total starts again from 0.
    ''' </summary>
    Private Sub Cargar_DetVentasCopia_Optimizado()
        ' Called before any quantity field below is read, so whatever these two set up is already
        ' in place for both the detail rows and the totals.
        Cantidades()
        GramosCafe()
        ' _ulCosto and _cosProm are reloaded before every detail row anyway. Resetting _Total
        ' matters because every sum below uses +=, so running the method twice would otherwise
        ' double the grand total.
        _ulCosto = 0
        _cosProm = 0
        _Total = 0
        ' Only TxtMoneda boxes that sit directly in GroupBox11's Controls collection are checked;
        ' boxes inside a nested container are not visited by this loop.
        For Each ctrl As Control In GroupBox11.Controls
            If TypeOf ctrl Is TxtMoneda.TxtMoneda Then
                ' An empty box gets the text "0" because CDec on an empty string throws. Val on an
                ' empty string would already give 0, so this matters for the CDec calls on box
                ' text further down.
                If ctrl.Text = "" Then
                    ctrl.Text = 0
                End If
            End If

        Next
        ' Every product takes the same two lookups, ULTIMOCOSTO and COSTOPP from PRODUCTOS by
        ' CODPRODUCTO for company EmpCodigo. The pair goes straight into the next
        ' agregarDetalle_Debito call with the detail code, quantity and price text, and the last
        ' argument is 0 for every call in this method.
        _ulCosto = funcion.Descripcion_Tabla("ULTIMOCOSTO", "PRODUCTOS", "CODPRODUCTO", 1, EmpCodigo)
        _cosProm = funcion.Descripcion_Tabla("COSTOPP", "PRODUCTOS", "CODPRODUCTO", 1, EmpCodigo)
        ' CDec converts with the current culture and throws if the quantity can't be read as a
        ' number, which would stop the method with only some detail rows added.
        agregarDetalle_Debito(1, CDec(cCortoN), _ulCosto, _cosProm, Me.TxtMoneda70.Text, 0)

        _ulCosto = funcion.Descripcion_Tabla("ULTIMOCOSTO", "PRODUCTOS", "CODPRODUCTO", 2, EmpCodigo)
        _cosProm = funcion.Descripcion_Tabla("COSTOPP", "PRODUCTOS", "CODPRODUCTO", 2, EmpCodigo)
        agregarDetalle_Debito(2, CDec(cLargoN), _ulCosto, _cosProm, Me.TxtMoneda71.Text, 0)

        _ulCosto = funcion.Descripcion_Tabla("ULTIMOCOSTO", "PRODUCTOS", "CODPRODUCTO", 3, EmpCodigo)
        _cosProm = funcion.Descripcion_Tabla("COSTOPP", "PRODUCTOS", "CODPRODUCTO", 3, EmpCodigo)
        agregarDetalle_Debito(3, CDec(cCortadoN), _ulCosto, _cosProm, Me.TxtMoneda72.Text, 0)

        _ulCosto = funcion.Descripcion_Tabla("ULTIMOCOSTO", "PRODUCTOS", "CODPRODUCTO", 4, EmpCodigo)
        _cosProm = funcion.Descripcion_Tabla("COSTOPP", "PRODUCTOS", "CODPRODUCTO", 4, EmpCodigo)
        agregarDetalle_Debito(4, CDec(cCLN), _ulCosto, _cosProm, Me.TxtMoneda73.Text, 0)

        _ulCosto = funcion.Descripcion_Tabla("ULTIMOCOSTO", "PRODUCTOS", "CODPRODUCTO", 5, EmpCodigo)
        _cosProm = funcion.Descripcion_Tabla("COSTOPP", "PRODUCTOS", "CODPRODUCTO", 5, EmpCodigo)
        agregarDetalle_Debito(5, CDec(cCapuN), _ulCosto, _cosProm, Me.TxtMoneda74.Text, 0)

        _ulCosto = funcion.Descripcion_Tabla("ULTIMOCOSTO", "PRODUCTOS", "CODPRODUCTO", 10, EmpCodigo)
        _cosProm = funcion.Descripcion_Tabla("COSTOPP", "PRODUCTOS", "CODPRODUCTO", 10, EmpCodigo)
        ' The first argument to agregarDetalle_Debito is not always the code used for the cost
        ' lookup. Here the detail is written as 36 but takes the costs of product 10, and 37 below
        ' takes those of product 11.
        agregarDetalle_Debito(36, CDec(cLecheN), _ulCosto, _cosProm, Me.TxtMoneda75.Text, 0)

        _ulCosto = funcion.Descripcion_Tabla("ULTIMOCOSTO", "PRODUCTOS", "CODPRODUCTO", 11, EmpCodigo)
        _cosProm = funcion.Descripcion_Tabla("COSTOPP", "PRODUCTOS", "CODPRODUCTO", 11, EmpCodigo)
        agregarDetalle_Debito(37, CDec(cChocoN), _ulCosto, _cosProm, Me.TxtMoneda76.Text, 0)

        _ulCosto = funcion.Descripcion_Tabla("ULTIMOCOSTO", "PRODUCTOS", "CODPRODUCTO", 6, EmpCodigo)
        _cosProm = funcion.Descripcion_Tabla("COSTOPP", "PRODUCTOS", "CODPRODUCTO", 6, EmpCodigo)
        agregarDetalle_Debito(6, CDec(cCocidoN), _ulCosto, _cosProm, Me.TxtMoneda77.Text, 0)

        ' This block repeats the cost lookups for products 1 to 6, 10 and 11 but writes detail
        ' codes 20 to 24 and 30 to 32 with the B quantities and prices from TxtMoneda129 to 136.
        ' The next block does the same with codes 25 to 29 and 33 to 35 and the G fields, so
        ' product 1's costs are looked up three times.
        _ulCosto = funcion.Descripcion_Tabla("ULTIMOCOSTO", "PRODUCTOS", "CODPRODUCTO", 1, EmpCodigo)
        _cosProm = funcion.Descripcion_Tabla("COSTOPP", "PRODUCTOS", "CODPRODUCTO", 1, EmpCodigo)
        agregarDetalle_Debito(20, CDec(cCortoB), _ulCosto, _cosProm, Me.TxtMoneda129.Text, 0)

        _ulCosto = funcion.Descripcion_Tabla("ULTIMOCOSTO", "PRODUCTOS", "CODPRODUCTO", 2, EmpCodigo)
        _cosProm = funcion.Descripcion_Tabla("COSTOPP", "PRODUCTOS", "CODPRODUCTO", 2, EmpCodigo)
        agregarDetalle_Debito(21, CDec(cLargoB), _ulCosto, _cosProm, Me.TxtMoneda130.Text, 0)

        _ulCosto = funcion.Descripcion_Tabla("ULTIMOCOSTO", "PRODUCTOS", "CODPRODUCTO", 3, EmpCodigo)
        _cosProm = funcion.Descripcion_Tabla("COSTOPP", "PRODUCTOS", "CODPRODUCTO", 3, EmpCodigo)
        agregarDetalle_Debito(22, CDec(cCortadoB), _ulCosto, _cosProm, Me.TxtMoneda131.Text, 0)

        _ulCosto = funcion.Descripcion_Tabla("ULTIMOCOSTO", "PRODUCTOS", "CODPRODUCTO", 4, EmpCodigo)
        _cosProm = funcion.Descripcion_Tabla("COSTOPP", "PRODUCTOS", "CODPRODUCTO", 4, EmpCodigo)
        agregarDetalle_Debito(23, CDec(cCLB), _ulCosto, _cosProm, Me.TxtMoneda132.Text, 0)

        _ulCosto = funcion.Descripcion_Tabla("ULTIMOCOSTO", "PRODUCTOS", "CODPRODUCTO", 5, EmpCodigo)
        _cosProm = funcion.Descripcion_Tabla("COSTOPP", "PRODUCTOS", "CODPRODUCTO", 5, EmpCodigo)
        agregarDetalle_Debito(24, CDec(cCapuB), _ulCosto, _cosProm, Me.TxtMoneda133.Text, 0)

        _ulCosto = funcion.Descripcion_Tabla("ULTIMOCOSTO", "PRODUCTOS", "CODPRODUCTO", 10, EmpCodigo)
        _cosProm = funcion.Descripcion_Tabla("COSTOPP", "PRODUCTOS", "CODPRODUCTO", 10, EmpCodigo)
        agregarDetalle_Debito(30, CDec(cLecheB), _ulCosto, _cosProm, Me.TxtMoneda134.Text, 0)

        _ulCosto = funcion.Descripcion_Tabla("ULTIMOCOSTO", "PRODUCTOS", "CODPRODUCTO", 11, EmpCodigo)
        _cosProm = funcion.Descripcion_Tabla("COSTOPP", "PRODUCTOS", "CODPRODUCTO", 11, EmpCodigo)
        agregarDetalle_Debito(31, CDec(cChocoB), _ulCosto, _cosProm, Me.TxtMoneda135.Text, 0)

        _ulCosto = funcion.Descripcion_Tabla("ULTIMOCOSTO", "PRODUCTOS", "CODPRODUCTO", 6, EmpCodigo)
        _cosProm = funcion.Descripcion_Tabla("COSTOPP", "PRODUCTOS", "CODPRODUCTO", 6, EmpCodigo)
        agregarDetalle_Debito(32, CDec(cCocidoB), _ulCosto, _cosProm, Me.TxtMoneda136.Text, 0)

        _ulCosto = funcion.Descripcion_Tabla("ULTIMOCOSTO", "PRODUCTOS", "CODPRODUCTO", 1, EmpCodigo)
        _cosProm = funcion.Descripcion_Tabla("COSTOPP", "PRODUCTOS", "CODPRODUCTO", 1, EmpCodigo)
        agregarDetalle_Debito(25, CDec(cCortoG), _ulCosto, _cosProm, Me.TxtMoneda137.Text, 0)

        _ulCosto = funcion.Descripcion_Tabla("ULTIMOCOSTO", "PRODUCTOS", "CODPRODUCTO", 2, EmpCodigo)
        _cosProm = funcion.Descripcion_Tabla("COSTOPP", "PRODUCTOS", "CODPRODUCTO", 2, EmpCodigo)
        agregarDetalle_Debito(26, CDec(cLargoG), _ulCosto, _cosProm, Me.TxtMoneda138.Text, 0)

        _ulCosto = funcion.Descripcion_Tabla("ULTIMOCOSTO", "PRODUCTOS", "CODPRODUCTO", 3, EmpCodigo)
        _cosProm = funcion.Descripcion_Tabla("COSTOPP", "PRODUCTOS", "CODPRODUCTO", 3, EmpCodigo)
        agregarDetalle_Debito(27, CDec(cCortadoG), _ulCosto, _cosProm, Me.TxtMoneda139.Text, 0)

        _ulCosto = funcion.Descripcion_Tabla("ULTIMOCOSTO", "PRODUCTOS", "CODPRODUCTO", 4, EmpCodigo)
        _cosProm = funcion.Descripcion_Tabla("COSTOPP", "PRODUCTOS", "CODPRODUCTO", 4, EmpCodigo)
        agregarDetalle_Debito(28, CDec(cCLG), _ulCosto, _cosProm, Me.TxtMoneda140.Text, 0)

        _ulCosto = funcion.Descripcion_Tabla("ULTIMOCOSTO", "PRODUCTOS", "CODPRODUCTO", 5, EmpCodigo)
        _cosProm = funcion.Descripcion_Tabla("COSTOPP", "PRODUCTOS", "CODPRODUCTO", 5, EmpCodigo)
        agregarDetalle_Debito(29, CDec(cCapuG), _ulCosto, _cosProm, Me.TxtMoneda141.Text, 0)

        _ulCosto = funcion.Descripcion_Tabla("ULTIMOCOSTO", "PRODUCTOS", "CODPRODUCTO", 10, EmpCodigo)
        _cosProm = funcion.Descripcion_Tabla("COSTOPP", "PRODUCTOS", "CODPRODUCTO", 10, EmpCodigo)
        agregarDetalle_Debito(33, CDec(cLecheG), _ulCosto, _cosProm, Me.TxtMoneda142.Text, 0)

        _ulCosto = funcion.Descripcion_Tabla("ULTIMOCOSTO", "PRODUCTOS", "CODPRODUCTO", 11, EmpCodigo)
        _cosProm = funcion.Descripcion_Tabla("COSTOPP", "PRODUCTOS", "CODPRODUCTO", 11, EmpCodigo)
        agregarDetalle_Debito(34, CDec(cChocoG), _ulCosto, _cosProm, Me.TxtMoneda143.Text, 0)

        _ulCosto = funcion.Descripcion_Tabla("ULTIMOCOSTO", "PRODUCTOS", "CODPRODUCTO", 6, EmpCodigo)
        _cosProm = funcion.Descripcion_Tabla("COSTOPP", "PRODUCTOS", "CODPRODUCTO", 6, EmpCodigo)
        agregarDetalle_Debito(35, CDec(cCocidoG), _ulCosto, _cosProm, Me.TxtMoneda144.Text, 0)

        ' For codes 13 to 17 and 19 the detail code equals the lookup code, and the quantity is
        ' read straight from a box's text, which is where the earlier blank-to-"0" step keeps CDec
        ' from failing.
        _ulCosto = funcion.Descripcion_Tabla("ULTIMOCOSTO", "PRODUCTOS", "CODPRODUCTO", 16, EmpCodigo)
        _cosProm = funcion.Descripcion_Tabla("COSTOPP", "PRODUCTOS", "CODPRODUCTO", 16, EmpCodigo)
        agregarDetalle_Debito(16, CDec(Me.TxtMoneda67.Text), _ulCosto, _cosProm, Me.TxtMoneda146.Text, 0)

        _ulCosto = funcion.Descripcion_Tabla("ULTIMOCOSTO", "PRODUCTOS", "CODPRODUCTO", 15, EmpCodigo)
        _cosProm = funcion.Descripcion_Tabla("COSTOPP", "PRODUCTOS", "CODPRODUCTO", 15, EmpCodigo)
        agregarDetalle_Debito(15, CDec(Me.TxtMoneda62.Text), _ulCosto, _cosProm, Me.TxtMoneda147.Text, 0)

        _ulCosto = funcion.Descripcion_Tabla("ULTIMOCOSTO", "PRODUCTOS", "CODPRODUCTO", 17, EmpCodigo)
        _cosProm = funcion.Descripcion_Tabla("COSTOPP", "PRODUCTOS", "CODPRODUCTO", 17, EmpCodigo)
        agregarDetalle_Debito(17, CDec(Me.TxtMoneda68.Text), _ulCosto, _cosProm, Me.TxtMoneda148.Text, 0)

        _ulCosto = funcion.Descripcion_Tabla("ULTIMOCOSTO", "PRODUCTOS", "CODPRODUCTO", 14, EmpCodigo)
        _cosProm = funcion.Descripcion_Tabla("COSTOPP", "PRODUCTOS", "CODPRODUCTO", 14, EmpCodigo)
        agregarDetalle_Debito(14, CDec(Me.TxtMoneda66.Text), _ulCosto, _cosProm, Me.TxtMoneda149.Text, 0)

        _ulCosto = funcion.Descripcion_Tabla("ULTIMOCOSTO", "PRODUCTOS", "CODPRODUCTO", 13, EmpCodigo)
        _cosProm = funcion.Descripcion_Tabla("COSTOPP", "PRODUCTOS", "CODPRODUCTO", 13, EmpCodigo)
        agregarDetalle_Debito(13, CDec(Me.TxtMoneda69.Text), _ulCosto, _cosProm, Me.TxtMoneda150.Text, 0)

        _ulCosto = funcion.Descripcion_Tabla("ULTIMOCOSTO", "PRODUCTOS", "CODPRODUCTO", 19, EmpCodigo)
        _cosProm = funcion.Descripcion_Tabla("COSTOPP", "PRODUCTOS", "CODPRODUCTO", 19, EmpCodigo)
        agregarDetalle_Debito(19, CDec(Me.TxtMoneda151.Text), _ulCosto, _cosProm, Me.TxtMoneda152.Text, 0)

        ' The three gram rows, codes 8, 9 and 7, take their price from the fields _PreNesc,
        ' _PreBelen and _PreGrano instead of a box. They are also the only detail rows that do not
        ' enter _Total below.
        _ulCosto = funcion.Descripcion_Tabla("ULTIMOCOSTO", "PRODUCTOS", "CODPRODUCTO", 8, EmpCodigo)
        _cosProm = funcion.Descripcion_Tabla("COSTOPP", "PRODUCTOS", "CODPRODUCTO", 8, EmpCodigo)
        agregarDetalle_Debito(8, CDec(grNescafe), _ulCosto, _cosProm, _PreNesc, 0)

        _ulCosto = funcion.Descripcion_Tabla("ULTIMOCOSTO", "PRODUCTOS", "CODPRODUCTO", 9, EmpCodigo)
        _cosProm = funcion.Descripcion_Tabla("COSTOPP", "PRODUCTOS", "CODPRODUCTO", 9, EmpCodigo)
        agregarDetalle_Debito(9, CDec(grBelen), _ulCosto, _cosProm, _PreBelen, 0)

        _ulCosto = funcion.Descripcion_Tabla("ULTIMOCOSTO", "PRODUCTOS", "CODPRODUCTO", 7, EmpCodigo)
        _cosProm = funcion.Descripcion_Tabla("COSTOPP", "PRODUCTOS", "CODPRODUCTO", 7, EmpCodigo)
        agregarDetalle_Debito(7, CDec(grGrano), _ulCosto, _cosProm, _PreGrano, 0)


        ' Codes 65 to 69 again use the same code for the cost lookup and for the detail row.
        _ulCosto = funcion.Descripcion_Tabla("ULTIMOCOSTO", "PRODUCTOS", "CODPRODUCTO", 65, EmpCodigo)
        _cosProm = funcion.Descripcion_Tabla("COSTOPP", "PRODUCTOS", "CODPRODUCTO", 65, EmpCodigo)
        agregarDetalle_Debito(65, CDec(cCafeNAg), _ulCosto, _cosProm, Me.TxtMoneda155.Text, 0)

        _ulCosto = funcion.Descripcion_Tabla("ULTIMOCOSTO", "PRODUCTOS", "CODPRODUCTO", 66, EmpCodigo)
        _cosProm = funcion.Descripcion_Tabla("COSTOPP", "PRODUCTOS", "CODPRODUCTO", 66, EmpCodigo)
        ' Detail 66 reads its price from TxtMoneda155, the same box as detail 65, and the total
        ' below pairs both quantities with that box too, so the row and the total agree.
        agregarDetalle_Debito(66, CDec(cCafeGAg), _ulCosto, _cosProm, Me.TxtMoneda155.Text, 0)

        _ulCosto = funcion.Descripcion_Tabla("ULTIMOCOSTO", "PRODUCTOS", "CODPRODUCTO", 67, EmpCodigo)
        _cosProm = funcion.Descripcion_Tabla("COSTOPP", "PRODUCTOS", "CODPRODUCTO", 67, EmpCodigo)
        agregarDetalle_Debito(67, CDec(cLecheAg), _ulCosto, _cosProm, Me.TxtMoneda157.Text, 0)

        _ulCosto = funcion.Descripcion_Tabla("ULTIMOCOSTO", "PRODUCTOS", "CODPRODUCTO", 68, EmpCodigo)
        _cosProm = funcion.Descripcion_Tabla("COSTOPP", "PRODUCTOS", "CODPRODUCTO", 68, EmpCodigo)
        agregarDetalle_Debito(68, CDec(cChocoAg), _ulCosto, _cosProm, Me.TxtMoneda180.Text, 0)

        _ulCosto = funcion.Descripcion_Tabla("ULTIMOCOSTO", "PRODUCTOS", "CODPRODUCTO", 69, EmpCodigo)
        _cosProm = funcion.Descripcion_Tabla("COSTOPP", "PRODUCTOS", "CODPRODUCTO", 69, EmpCodigo)
        agregarDetalle_Debito(69, CDec(cCocidoAg), _ulCosto, _cosProm, Me.TxtMoneda182.Text, 0)

        ' Each term is quantity times unit price. The price text has every dot removed and each
        ' comma turned into a dot before Val, because Val reads only a dot as the decimal mark and
        ' stops at the first character it can't read. For example, "1.250,50" becomes "1250.50",
        ' so a quantity of 3 adds 3751.5, while Val of the raw "1.250,50" would give 1.25.
        _Total += Val(cCortoN) * Val(Me.TxtMoneda70.Text.Replace(".", "").Replace(",", "."))
        _Total += Val(cLargoN) * Val(Me.TxtMoneda71.Text.Replace(".", "").Replace(",", "."))
        _Total += Val(cCortadoN) * Val(Me.TxtMoneda72.Text.Replace(".", "").Replace(",", "."))
        _Total += Val(cCLN) * Val(Me.TxtMoneda73.Text.Replace(".", "").Replace(",", "."))
        _Total += Val(cCapuN) * Val(Me.TxtMoneda74.Text.Replace(".", "").Replace(",", "."))
        _Total += Val(cChocoN) * Val(Me.TxtMoneda76.Text.Replace(".", "").Replace(",", "."))
        _Total += Val(cCocidoN) * Val(Me.TxtMoneda77.Text.Replace(".", "").Replace(",", "."))
        _Total += Val(cLecheN) * Val(Me.TxtMoneda75.Text.Replace(".", "").Replace(",", "."))


        _Total += Val(cCortoB) * Val(Me.TxtMoneda129.Text.Replace(".", "").Replace(",", "."))
        _Total += Val(cLargoB) * Val(Me.TxtMoneda130.Text.Replace(".", "").Replace(",", "."))
        _Total += Val(cCortadoB) * Val(Me.TxtMoneda131.Text.Replace(".", "").Replace(",", "."))
        _Total += Val(cCLB) * Val(Me.TxtMoneda132.Text.Replace(".", "").Replace(",", "."))
        _Total += Val(cCapuB) * Val(Me.TxtMoneda133.Text.Replace(".", "").Replace(",", "."))
        _Total += Val(cChocoB) * Val(Me.TxtMoneda135.Text.Replace(".", "").Replace(",", "."))
        _Total += Val(cCocidoB) * Val(Me.TxtMoneda136.Text.Replace(".", "").Replace(",", "."))
        _Total += Val(cLecheB) * Val(Me.TxtMoneda134.Text.Replace(".", "").Replace(",", "."))


        _Total += Val(cCortoG) * Val(Me.TxtMoneda137.Text.Replace(".", "").Replace(",", "."))
        _Total += Val(cLargoG) * Val(Me.TxtMoneda138.Text.Replace(".", "").Replace(",", "."))
        _Total += Val(cCortadoG) * Val(Me.TxtMoneda139.Text.Replace(".", "").Replace(",", "."))
        _Total += Val(cCLG) * Val(Me.TxtMoneda140.Text.Replace(".", "").Replace(",", "."))
        _Total += Val(cCapuG) * Val(Me.TxtMoneda141.Text.Replace(".", "").Replace(",", "."))
        _Total += Val(cChocoG) * Val(Me.TxtMoneda143.Text.Replace(".", "").Replace(",", "."))
        _Total += Val(cCocidoG) * Val(Me.TxtMoneda144.Text.Replace(".", "").Replace(",", "."))
        _Total += Val(cLecheG) * Val(Me.TxtMoneda142.Text.Replace(".", "").Replace(",", "."))

        ' Counts in these boxes have their dots removed and the decimal comma turned into a dot.
        ' "1.250" becomes 1250 and "2,5" becomes 2.5.
        _Total += Val(Me.TxtMoneda62.Text.Replace(".", "").Replace(",", ".")) * Val(Me.TxtMoneda147.Text.Replace(".", "").Replace(",", "."))
        _Total += Val(Me.TxtMoneda66.Text.Replace(".", "").Replace(",", ".")) * Val(Me.TxtMoneda149.Text.Replace(".", "").Replace(",", "."))
        _Total += Val(Me.TxtMoneda67.Text.Replace(".", "").Replace(",", ".")) * Val(Me.TxtMoneda146.Text.Replace(".", "").Replace(",", "."))
        _Total += Val(Me.TxtMoneda68.Text.Replace(".", "").Replace(",", ".")) * Val(Me.TxtMoneda148.Text.Replace(".", "").Replace(",", "."))
        _Total += Val(Me.TxtMoneda69.Text.Replace(".", "").Replace(",", ".")) * Val(Me.TxtMoneda150.Text.Replace(".", "").Replace(",", "."))
        _Total += Val(Me.TxtMoneda151.Text.Replace(".", "").Replace(",", ".")) * Val(Me.TxtMoneda152.Text.Replace(".", "").Replace(",", "."))

        ' The five rows for codes 65 to 69 use the same price boxes as their detail rows above.
        _Total += Val(cCafeNAg) * Val(Me.TxtMoneda155.Text.Replace(".", "").Replace(",", "."))
        _Total += Val(cCafeGAg) * Val(Me.TxtMoneda155.Text.Replace(".", "").Replace(",", "."))
        _Total += Val(cLecheAg) * Val(Me.TxtMoneda157.Text.Replace(".", "").Replace(",", "."))
        _Total += Val(cChocoAg) * Val(Me.TxtMoneda180.Text.Replace(".", "").Replace(",", "."))
        _Total += Val(cCocidoAg) * Val(Me.TxtMoneda182.Text.Replace(".", "").Replace(",", "."))


        ' Each row subtotal is recomputed with the same formula as its _Total term and assigned as
        ' a Double, so VB turns it into text with the current culture; under a comma-decimal
        ' culture 2.5 shows as "2,5". Only the N, B and G rows get a subtotal box, and the rows
        ' for the box quantities and codes 65 to 69 only reach the grand total.
        Me.TxtMoneda145.Text = Val(cCortoN) * Val(Me.TxtMoneda70.Text.Replace(".", "").Replace(",", "."))
        Me.TxtMoneda188.Text = Val(cLargoN) * Val(Me.TxtMoneda71.Text.Replace(".", "").Replace(",", "."))
        Me.TxtMoneda187.Text = Val(cCortadoN) * Val(Me.TxtMoneda72.Text.Replace(".", "").Replace(",", "."))
        Me.TxtMoneda186.Text = Val(cCLN) * Val(Me.TxtMoneda73.Text.Replace(".", "").Replace(",", "."))
        Me.TxtMoneda185.Text = Val(cCapuN) * Val(Me.TxtMoneda74.Text.Replace(".", "").Replace(",", "."))
        Me.TxtMoneda184.Text = Val(cLecheN) * Val(Me.TxtMoneda75.Text.Replace(".", "").Replace(",", "."))
        Me.TxtMoneda153.Text = Val(cChocoN) * Val(Me.TxtMoneda76.Text.Replace(".", "").Replace(",", "."))
        Me.TxtMoneda183.Text = Val(cCocidoN) * Val(Me.TxtMoneda77.Text.Replace(".", "").Replace(",", "."))


        ' The B subtotals go to TxtMoneda197 to 204 and the G ones to TxtMoneda189 to 196, with
        ' box numbers running downward in row order, except that cChocoB and cCocidoB swap their
        ' boxes, as do cChocoG and cCocidoG. Match each box by the price box in its formula, not
        ' by number order.
        Me.TxtMoneda204.Text = Val(cCortoB) * Val(Me.TxtMoneda129.Text.Replace(".", "").Replace(",", "."))
        Me.TxtMoneda203.Text = Val(cLargoB) * Val(Me.TxtMoneda130.Text.Replace(".", "").Replace(",", "."))
        Me.TxtMoneda202.Text = Val(cCortadoB) * Val(Me.TxtMoneda131.Text.Replace(".", "").Replace(",", "."))
        Me.TxtMoneda201.Text = Val(cCLB) * Val(Me.TxtMoneda132.Text.Replace(".", "").Replace(",", "."))
        Me.TxtMoneda200.Text = Val(cCapuB) * Val(Me.TxtMoneda133.Text.Replace(".", "").Replace(",", "."))
        Me.TxtMoneda199.Text = Val(cLecheB) * Val(Me.TxtMoneda134.Text.Replace(".", "").Replace(",", "."))
        Me.TxtMoneda197.Text = Val(cChocoB) * Val(Me.TxtMoneda135.Text.Replace(".", "").Replace(",", "."))
        Me.TxtMoneda198.Text = Val(cCocidoB) * Val(Me.TxtMoneda136.Text.Replace(".", "").Replace(",", "."))


        Me.TxtMoneda196.Text = Val(cCortoG) * Val(Me.TxtMoneda137.Text.Replace(".", "").Replace(",", "."))
        Me.TxtMoneda195.Text = Val(cLargoG) * Val(Me.TxtMoneda138.Text.Replace(".", "").Replace(",", "."))
        Me.TxtMoneda194.Text = Val(cCortadoG) * Val(Me.TxtMoneda139.Text.Replace(".", "").Replace(",", "."))
        Me.TxtMoneda193.Text = Val(cCLG) * Val(Me.TxtMoneda140.Text.Replace(".", "").Replace(",", "."))
        Me.TxtMoneda192.Text = Val(cCapuG) * Val(Me.TxtMoneda141.Text.Replace(".", "").Replace(",", "."))
        Me.TxtMoneda191.Text = Val(cLecheG) * Val(Me.TxtMoneda142.Text.Replace(".", "").Replace(",", "."))
        Me.TxtMoneda189.Text = Val(cChocoG) * Val(Me.TxtMoneda143.Text.Replace(".", "").Replace(",", "."))
        Me.TxtMoneda190.Text = Val(cCocidoG) * Val(Me.TxtMoneda144.Text.Replace(".", "").Replace(",", "."))

        ' The grand total is written as text first. Then the Validated handler of TxtMoneda51 is
        ' called directly with Nothing for both sender and event arguments, so that handler must
        ' not read either parameter.
        Me.TxtMoneda51.Text = _Total
        TxtMoneda51_Validated(Nothing, Nothing)
        ' TextoText receives the numeric total only after the handler has run, so it acts on
        ' whatever the handler left in the box.
        Me.TxtMoneda51.TextoText(_Total)

        ' TxtMoneda52 is not recomputed here; its current text is passed back through its own
        ' TextoText method.
        Me.TxtMoneda52.TextoText(Me.TxtMoneda52.Text)
    End Sub
End Class
End Namespace

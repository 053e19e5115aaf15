' Builds the detail lines and money total of a debit from the quantity and price boxes on the
' form. Cargar_DetVentas first calls Cantidades and GramosCafe and puts 0 into the blank TxtMoneda
' boxes of GroupBox11. Then, for each product row whose boxes are nonzero, it reads that product's
' last cost and average cost through Principal.funcion.Descripcion_Tabla and passes them with
' quantity and price to agregarDetalle_Debito. Afterwards it sums quantity times price into
' _Total, writes the per-row subtotals to display boxes, and pushes _Total into TxtMoneda51 before
' running that box's Validated handler. The fields _ulCosto, _cosProm and _Total belong to the
' class and are reset on every call.
Imports System.Data.SqlClient
Imports Funcion
Imports System.Drawing.Color
Namespace Stock
Partial Public Class Debitos_FacturacionElectronica
#Region "Mostrar Informacion"
    ''' <summary>
    ''' Detail rows go out one at a time through agregarDetalle_Debito, but the money total is
    ''' recomputed below from the same boxes. A row added to the If chain therefore has to be added
    ''' to the _Total sum too, and for the N, B and G rows to the subtotal boxes, or the total will
    ''' not match the lines.
    ''' </summary>
    Private Sub Cargar_DetVentas()
        ' Cantidades and GramosCafe run before anything reads the cCortoN-style quantity fields or
        ' grNescafe, grBelen and grGrano, so whatever they set is what the rest of this method
        ' sees.
        Cantidades()
        GramosCafe()
        ' Resetting here means a call in which no row qualifies leaves both costs at 0, and _Total
        ' starts from 0 instead of adding onto the previous call.
        _ulCosto = 0
        _cosProm = 0
        _Total = 0
        ' Only the direct children of GroupBox11 are visited; a TxtMoneda nested inside another
        ' container within it is not touched.
        For Each control As Control In GroupBox11.Controls
            If TypeOf control Is TxtMoneda.TxtMoneda Then
                ' An empty box becomes 0 because the tests below compare Text with the number 0,
                ' and converting an empty string to a number throws. Or evaluates both of its
                ' sides, so both boxes of every pair need a number.
                If control.Text = "" Then
                    control.Text = 0
                End If
            End If
        Next
        ' A row qualifies when either of its two boxes is nonzero, so one filled box is enough.
        ' The costs come from the ULTIMOCOSTO and COSTOPP columns for product 1 of PRODUCTOS under
        ' Principal.EmpCodigo. The quantity is cCortoN and the price is TxtMoneda70. The last
        ' argument is 0 in every call in this method.
        If (TxtMoneda32.Text <> 0 Or TxtMoneda17.Text <> 0) Then
            _ulCosto = Principal.funcion.Descripcion_Tabla("ULTIMOCOSTO", "PRODUCTOS", "CODPRODUCTO", 1, Principal.EmpCodigo)
            _cosProm = Principal.funcion.Descripcion_Tabla("COSTOPP", "PRODUCTOS", "CODPRODUCTO", 1, Principal.EmpCodigo)
            agregarDetalle_Debito(1, cCortoN, _ulCosto, _cosProm, TxtMoneda70.Text, 0)
        End If
        If (TxtMoneda33.Text <> 0 Or TxtMoneda178.Text <> 0) Then
            _ulCosto = Principal.funcion.Descripcion_Tabla("ULTIMOCOSTO", "PRODUCTOS", "CODPRODUCTO", 2, Principal.EmpCodigo)
            _cosProm = Principal.funcion.Descripcion_Tabla("COSTOPP", "PRODUCTOS", "CODPRODUCTO", 2, Principal.EmpCodigo)
            agregarDetalle_Debito(2, cLargoN, _ulCosto, _cosProm, TxtMoneda71.Text, 0)
        End If
        If (TxtMoneda34.Text <> 0 Or TxtMoneda177.Text <> 0) Then
            _ulCosto = Principal.funcion.Descripcion_Tabla("ULTIMOCOSTO", "PRODUCTOS", "CODPRODUCTO", 3, Principal.EmpCodigo)
            _cosProm = Principal.funcion.Descripcion_Tabla("COSTOPP", "PRODUCTOS", "CODPRODUCTO", 3, Principal.EmpCodigo)
            agregarDetalle_Debito(3, cCortadoN, _ulCosto, _cosProm, TxtMoneda72.Text, 0)
        End If
        If (TxtMoneda36.Text <> 0 Or TxtMoneda176.Text <> 0) Then
            _ulCosto = Principal.funcion.Descripcion_Tabla("ULTIMOCOSTO", "PRODUCTOS", "CODPRODUCTO", 4, Principal.EmpCodigo)
            _cosProm = Principal.funcion.Descripcion_Tabla("COSTOPP", "PRODUCTOS", "CODPRODUCTO", 4, Principal.EmpCodigo)
            agregarDetalle_Debito(4, cCLN, _ulCosto, _cosProm, TxtMoneda73.Text, 0)
        End If
        If (TxtMoneda37.Text <> 0 Or TxtMoneda175.Text <> 0) Then
            _ulCosto = Principal.funcion.Descripcion_Tabla("ULTIMOCOSTO", "PRODUCTOS", "CODPRODUCTO", 5, Principal.EmpCodigo)
            _cosProm = Principal.funcion.Descripcion_Tabla("COSTOPP", "PRODUCTOS", "CODPRODUCTO", 5, Principal.EmpCodigo)
            agregarDetalle_Debito(5, cCapuN, _ulCosto, _cosProm, TxtMoneda74.Text, 0)
        End If
        If (TxtMoneda38.Text <> 0 Or TxtMoneda174.Text <> 0) Then
            _ulCosto = Principal.funcion.Descripcion_Tabla("ULTIMOCOSTO", "PRODUCTOS", "CODPRODUCTO", 10, Principal.EmpCodigo)
            _cosProm = Principal.funcion.Descripcion_Tabla("COSTOPP", "PRODUCTOS", "CODPRODUCTO", 10, Principal.EmpCodigo)
            ' Here the detail line goes out under code 36 while its costs are read for product 10,
            ' and the next row does the same with 37 and 11. The whole B and G groups (codes 20 to
            ' 35) likewise borrow the costs of products 1 to 6, 10 and 11.
            agregarDetalle_Debito(36, cLecheN, _ulCosto, _cosProm, TxtMoneda75.Text, 0)
        End If
        If (TxtMoneda39.Text <> 0 Or TxtMoneda172.Text <> 0) Then
            _ulCosto = Principal.funcion.Descripcion_Tabla("ULTIMOCOSTO", "PRODUCTOS", "CODPRODUCTO", 11, Principal.EmpCodigo)
            _cosProm = Principal.funcion.Descripcion_Tabla("COSTOPP", "PRODUCTOS", "CODPRODUCTO", 11, Principal.EmpCodigo)
            agregarDetalle_Debito(37, cChocoN, _ulCosto, _cosProm, TxtMoneda76.Text, 0)
        End If
        ' The blocks run in this order, so agregarDetalle_Debito is called in it; code 6 comes
        ' after 10 and 11 in each group.
        If (TxtMoneda40.Text <> 0 Or TxtMoneda173.Text <> 0) Then
            _ulCosto = Principal.funcion.Descripcion_Tabla("ULTIMOCOSTO", "PRODUCTOS", "CODPRODUCTO", 6, Principal.EmpCodigo)
            _cosProm = Principal.funcion.Descripcion_Tabla("COSTOPP", "PRODUCTOS", "CODPRODUCTO", 6, Principal.EmpCodigo)
            agregarDetalle_Debito(6, cCocidoN, _ulCosto, _cosProm, TxtMoneda77.Text, 0)
        End If
        ' The B group starts here. Its first test pairs TxtMoneda42 with TxtMoneda41, and its
        ' prices come from TxtMoneda129 to TxtMoneda136.
        If (TxtMoneda42.Text <> 0 Or TxtMoneda41.Text <> 0) Then
            _ulCosto = Principal.funcion.Descripcion_Tabla("ULTIMOCOSTO", "PRODUCTOS", "CODPRODUCTO", 1, Principal.EmpCodigo)
            _cosProm = Principal.funcion.Descripcion_Tabla("COSTOPP", "PRODUCTOS", "CODPRODUCTO", 1, Principal.EmpCodigo)
            agregarDetalle_Debito(20, cCortoB, _ulCosto, _cosProm, TxtMoneda129.Text, 0)
        End If
        If (TxtMoneda43.Text <> 0 Or TxtMoneda164.Text <> 0) Then
            _ulCosto = Principal.funcion.Descripcion_Tabla("ULTIMOCOSTO", "PRODUCTOS", "CODPRODUCTO", 2, Principal.EmpCodigo)
            _cosProm = Principal.funcion.Descripcion_Tabla("COSTOPP", "PRODUCTOS", "CODPRODUCTO", 2, Principal.EmpCodigo)
            agregarDetalle_Debito(21, cLargoB, _ulCosto, _cosProm, TxtMoneda130.Text, 0)
        End If
        If (TxtMoneda44.Text <> 0 Or TxtMoneda163.Text <> 0) Then
            _ulCosto = Principal.funcion.Descripcion_Tabla("ULTIMOCOSTO", "PRODUCTOS", "CODPRODUCTO", 3, Principal.EmpCodigo)
            _cosProm = Principal.funcion.Descripcion_Tabla("COSTOPP", "PRODUCTOS", "CODPRODUCTO", 3, Principal.EmpCodigo)
            agregarDetalle_Debito(22, cCortadoB, _ulCosto, _cosProm, TxtMoneda131.Text, 0)
        End If
        If (TxtMoneda45.Text <> 0 Or TxtMoneda162.Text <> 0) Then
            _ulCosto = Principal.funcion.Descripcion_Tabla("ULTIMOCOSTO", "PRODUCTOS", "CODPRODUCTO", 4, Principal.EmpCodigo)
            _cosProm = Principal.funcion.Descripcion_Tabla("COSTOPP", "PRODUCTOS", "CODPRODUCTO", 4, Principal.EmpCodigo)
            agregarDetalle_Debito(23, cCLB, _ulCosto, _cosProm, TxtMoneda132.Text, 0)
        End If
        If (TxtMoneda46.Text <> 0 Or TxtMoneda161.Text <> 0) Then
            _ulCosto = Principal.funcion.Descripcion_Tabla("ULTIMOCOSTO", "PRODUCTOS", "CODPRODUCTO", 5, Principal.EmpCodigo)
            _cosProm = Principal.funcion.Descripcion_Tabla("COSTOPP", "PRODUCTOS", "CODPRODUCTO", 5, Principal.EmpCodigo)
            agregarDetalle_Debito(24, cCapuB, _ulCosto, _cosProm, TxtMoneda133.Text, 0)
        End If
        If (TxtMoneda47.Text <> 0 Or TxtMoneda160.Text <> 0) Then
            _ulCosto = Principal.funcion.Descripcion_Tabla("ULTIMOCOSTO", "PRODUCTOS", "CODPRODUCTO", 10, Principal.EmpCodigo)
            _cosProm = Principal.funcion.Descripcion_Tabla("COSTOPP", "PRODUCTOS", "CODPRODUCTO", 10, Principal.EmpCodigo)
            agregarDetalle_Debito(30, cLecheB, _ulCosto, _cosProm, TxtMoneda134.Text, 0)
        End If
        If (TxtMoneda48.Text <> 0 Or TxtMoneda158.Text <> 0) Then
            _ulCosto = Principal.funcion.Descripcion_Tabla("ULTIMOCOSTO", "PRODUCTOS", "CODPRODUCTO", 11, Principal.EmpCodigo)
            _cosProm = Principal.funcion.Descripcion_Tabla("COSTOPP", "PRODUCTOS", "CODPRODUCTO", 11, Principal.EmpCodigo)
            agregarDetalle_Debito(31, cChocoB, _ulCosto, _cosProm, TxtMoneda135.Text, 0)
        End If
        If (TxtMoneda49.Text <> 0 Or TxtMoneda159.Text <> 0) Then
            _ulCosto = Principal.funcion.Descripcion_Tabla("ULTIMOCOSTO", "PRODUCTOS", "CODPRODUCTO", 6, Principal.EmpCodigo)
            _cosProm = Principal.funcion.Descripcion_Tabla("COSTOPP", "PRODUCTOS", "CODPRODUCTO", 6, Principal.EmpCodigo)
            agregarDetalle_Debito(32, cCocidoB, _ulCosto, _cosProm, TxtMoneda136.Text, 0)
        End If
        ' The G group repeats the pattern, with prices from TxtMoneda137 to TxtMoneda144 and the
        ' same cost products as the N and B groups.
        If (TxtMoneda53.Text <> 0 Or TxtMoneda50.Text <> 0) Then
            _ulCosto = Principal.funcion.Descripcion_Tabla("ULTIMOCOSTO", "PRODUCTOS", "CODPRODUCTO", 1, Principal.EmpCodigo)
            _cosProm = Principal.funcion.Descripcion_Tabla("COSTOPP", "PRODUCTOS", "CODPRODUCTO", 1, Principal.EmpCodigo)
            agregarDetalle_Debito(25, cCortoG, _ulCosto, _cosProm, TxtMoneda137.Text, 0)
        End If
        If (TxtMoneda54.Text <> 0 Or TxtMoneda171.Text <> 0) Then
            _ulCosto = Principal.funcion.Descripcion_Tabla("ULTIMOCOSTO", "PRODUCTOS", "CODPRODUCTO", 2, Principal.EmpCodigo)
            _cosProm = Principal.funcion.Descripcion_Tabla("COSTOPP", "PRODUCTOS", "CODPRODUCTO", 2, Principal.EmpCodigo)
            agregarDetalle_Debito(26, cLargoG, _ulCosto, _cosProm, TxtMoneda138.Text, 0)
        End If
        If (TxtMoneda55.Text <> 0 Or TxtMoneda170.Text <> 0) Then
            _ulCosto = Principal.funcion.Descripcion_Tabla("ULTIMOCOSTO", "PRODUCTOS", "CODPRODUCTO", 3, Principal.EmpCodigo)
            _cosProm = Principal.funcion.Descripcion_Tabla("COSTOPP", "PRODUCTOS", "CODPRODUCTO", 3, Principal.EmpCodigo)
            agregarDetalle_Debito(27, cCortadoG, _ulCosto, _cosProm, TxtMoneda139.Text, 0)
        End If
        If (TxtMoneda56.Text <> 0 Or TxtMoneda169.Text <> 0) Then
            _ulCosto = Principal.funcion.Descripcion_Tabla("ULTIMOCOSTO", "PRODUCTOS", "CODPRODUCTO", 4, Principal.EmpCodigo)
            _cosProm = Principal.funcion.Descripcion_Tabla("COSTOPP", "PRODUCTOS", "CODPRODUCTO", 4, Principal.EmpCodigo)
            agregarDetalle_Debito(28, cCLG, _ulCosto, _cosProm, TxtMoneda140.Text, 0)
        End If
        If (TxtMoneda57.Text <> 0 Or TxtMoneda168.Text <> 0) Then
            _ulCosto = Principal.funcion.Descripcion_Tabla("ULTIMOCOSTO", "PRODUCTOS", "CODPRODUCTO", 5, Principal.EmpCodigo)
            _cosProm = Principal.funcion.Descripcion_Tabla("COSTOPP", "PRODUCTOS", "CODPRODUCTO", 5, Principal.EmpCodigo)
            agregarDetalle_Debito(29, cCapuG, _ulCosto, _cosProm, TxtMoneda141.Text, 0)
        End If
        If (TxtMoneda58.Text <> 0 Or TxtMoneda167.Text <> 0) Then
            _ulCosto = Principal.funcion.Descripcion_Tabla("ULTIMOCOSTO", "PRODUCTOS", "CODPRODUCTO", 10, Principal.EmpCodigo)
            _cosProm = Principal.funcion.Descripcion_Tabla("COSTOPP", "PRODUCTOS", "CODPRODUCTO", 10, Principal.EmpCodigo)
            agregarDetalle_Debito(33, cLecheG, _ulCosto, _cosProm, TxtMoneda142.Text, 0)
        End If
        If (TxtMoneda59.Text <> 0 Or TxtMoneda165.Text <> 0) Then
            _ulCosto = Principal.funcion.Descripcion_Tabla("ULTIMOCOSTO", "PRODUCTOS", "CODPRODUCTO", 11, Principal.EmpCodigo)
            _cosProm = Principal.funcion.Descripcion_Tabla("COSTOPP", "PRODUCTOS", "CODPRODUCTO", 11, Principal.EmpCodigo)
            agregarDetalle_Debito(34, cChocoG, _ulCosto, _cosProm, TxtMoneda143.Text, 0)
        End If
        If (TxtMoneda60.Text <> 0 Or TxtMoneda166.Text <> 0) Then
            _ulCosto = Principal.funcion.Descripcion_Tabla("ULTIMOCOSTO", "PRODUCTOS", "CODPRODUCTO", 6, Principal.EmpCodigo)
            _cosProm = Principal.funcion.Descripcion_Tabla("COSTOPP", "PRODUCTOS", "CODPRODUCTO", 6, Principal.EmpCodigo)
            agregarDetalle_Debito(35, cCocidoG, _ulCosto, _cosProm, TxtMoneda144.Text, 0)
        End If
        ' From here on, a single box is both the test and the quantity argument, and the cost
        ' lookup and detail code are the same number (16, 15, 17, 14, 13, 19).
        If (TxtMoneda67.Text <> 0) Then
            _ulCosto = Principal.funcion.Descripcion_Tabla("ULTIMOCOSTO", "PRODUCTOS", "CODPRODUCTO", 16, Principal.EmpCodigo)
            _cosProm = Principal.funcion.Descripcion_Tabla("COSTOPP", "PRODUCTOS", "CODPRODUCTO", 16, Principal.EmpCodigo)
            ' The quantity is passed as the box's raw text, unlike the rows above, which pass the
            ' cCortoN-style fields.
            agregarDetalle_Debito(16, TxtMoneda67.Text, _ulCosto, _cosProm, TxtMoneda146.Text, 0)
        End If
        If (TxtMoneda62.Text <> 0) Then
            _ulCosto = Principal.funcion.Descripcion_Tabla("ULTIMOCOSTO", "PRODUCTOS", "CODPRODUCTO", 15, Principal.EmpCodigo)
            _cosProm = Principal.funcion.Descripcion_Tabla("COSTOPP", "PRODUCTOS", "CODPRODUCTO", 15, Principal.EmpCodigo)
            agregarDetalle_Debito(15, TxtMoneda62.Text, _ulCosto, _cosProm, TxtMoneda147.Text, 0)
        End If
        If (TxtMoneda68.Text <> 0) Then
            _ulCosto = Principal.funcion.Descripcion_Tabla("ULTIMOCOSTO", "PRODUCTOS", "CODPRODUCTO", 17, Principal.EmpCodigo)
            _cosProm = Principal.funcion.Descripcion_Tabla("COSTOPP", "PRODUCTOS", "CODPRODUCTO", 17, Principal.EmpCodigo)
            agregarDetalle_Debito(17, TxtMoneda68.Text, _ulCosto, _cosProm, TxtMoneda148.Text, 0)
        End If
        If (TxtMoneda66.Text <> 0) Then
            _ulCosto = Principal.funcion.Descripcion_Tabla("ULTIMOCOSTO", "PRODUCTOS", "CODPRODUCTO", 14, Principal.EmpCodigo)
            _cosProm = Principal.funcion.Descripcion_Tabla("COSTOPP", "PRODUCTOS", "CODPRODUCTO", 14, Principal.EmpCodigo)
            agregarDetalle_Debito(14, TxtMoneda66.Text, _ulCosto, _cosProm, TxtMoneda149.Text, 0)
        End If
        If (TxtMoneda69.Text <> 0) Then
            _ulCosto = Principal.funcion.Descripcion_Tabla("ULTIMOCOSTO", "PRODUCTOS", "CODPRODUCTO", 13, Principal.EmpCodigo)
            _cosProm = Principal.funcion.Descripcion_Tabla("COSTOPP", "PRODUCTOS", "CODPRODUCTO", 13, Principal.EmpCodigo)
            agregarDetalle_Debito(13, TxtMoneda69.Text, _ulCosto, _cosProm, TxtMoneda150.Text, 0)
        End If
        ' TxtMoneda151 and TxtMoneda152 give the quantity and price for code 19.
        If (TxtMoneda151.Text <> 0) Then
            _ulCosto = Principal.funcion.Descripcion_Tabla("ULTIMOCOSTO", "PRODUCTOS", "CODPRODUCTO", 19, Principal.EmpCodigo)
            _cosProm = Principal.funcion.Descripcion_Tabla("COSTOPP", "PRODUCTOS", "CODPRODUCTO", 19, Principal.EmpCodigo)
            agregarDetalle_Debito(19, TxtMoneda151.Text, _ulCosto, _cosProm, TxtMoneda152.Text, 0)
        End If
        ' The gram rows test with Val, so a blank or non-numeric grNescafe counts as 0 and the row
        ' is skipped, and so is a negative amount. Their prices come from _PreNesc, _PreBelen and
        ' _PreGrano rather than from a text box.
        If (Val(grNescafe) > 0) Then
            _ulCosto = Principal.funcion.Descripcion_Tabla("ULTIMOCOSTO", "PRODUCTOS", "CODPRODUCTO", 8, Principal.EmpCodigo)
            _cosProm = Principal.funcion.Descripcion_Tabla("COSTOPP", "PRODUCTOS", "CODPRODUCTO", 8, Principal.EmpCodigo)
            agregarDetalle_Debito(8, grNescafe, _ulCosto, _cosProm, _PreNesc, 0)
        End If
        If (Val(grBelen) > 0) Then
            _ulCosto = Principal.funcion.Descripcion_Tabla("ULTIMOCOSTO", "PRODUCTOS", "CODPRODUCTO", 9, Principal.EmpCodigo)
            _cosProm = Principal.funcion.Descripcion_Tabla("COSTOPP", "PRODUCTOS", "CODPRODUCTO", 9, Principal.EmpCodigo)
            agregarDetalle_Debito(9, grBelen, _ulCosto, _cosProm, _PreBelen, 0)
        End If
        If (Val(grGrano) > 0) Then
            _ulCosto = Principal.funcion.Descripcion_Tabla("ULTIMOCOSTO", "PRODUCTOS", "CODPRODUCTO", 7, Principal.EmpCodigo)
            _cosProm = Principal.funcion.Descripcion_Tabla("COSTOPP", "PRODUCTOS", "CODPRODUCTO", 7, Principal.EmpCodigo)
            agregarDetalle_Debito(7, grGrano, _ulCosto, _cosProm, _PreGrano, 0)
        End If
        ' All five rows from here on (codes 65 to 69) are tested on TxtMoneda154 alone. A nonzero
        ' value there adds all five detail lines, each with its own quantity field, even when that
        ' quantity is 0.
        If (TxtMoneda154.Text <> 0) Then
            _ulCosto = Principal.funcion.Descripcion_Tabla("ULTIMOCOSTO", "PRODUCTOS", "CODPRODUCTO", 65, Principal.EmpCodigo)
            _cosProm = Principal.funcion.Descripcion_Tabla("COSTOPP", "PRODUCTOS", "CODPRODUCTO", 65, Principal.EmpCodigo)
            agregarDetalle_Debito(65, cCafeNAg, _ulCosto, _cosProm, TxtMoneda155.Text, 0)
        End If
        If (TxtMoneda154.Text <> 0) Then
            _ulCosto = Principal.funcion.Descripcion_Tabla("ULTIMOCOSTO", "PRODUCTOS", "CODPRODUCTO", 66, Principal.EmpCodigo)
            _cosProm = Principal.funcion.Descripcion_Tabla("COSTOPP", "PRODUCTOS", "CODPRODUCTO", 66, Principal.EmpCodigo)
            ' Each block overwrites _ulCosto and _cosProm, so after this method they hold the
            ' costs of the last row that qualified, or 0 if none did.
            agregarDetalle_Debito(66, cCafeGAg, _ulCosto, _cosProm, TxtMoneda155.Text, 0)
        End If
        If (TxtMoneda154.Text <> 0) Then
            _ulCosto = Principal.funcion.Descripcion_Tabla("ULTIMOCOSTO", "PRODUCTOS", "CODPRODUCTO", 67, Principal.EmpCodigo)
            _cosProm = Principal.funcion.Descripcion_Tabla("COSTOPP", "PRODUCTOS", "CODPRODUCTO", 67, Principal.EmpCodigo)
            agregarDetalle_Debito(67, cLecheAg, _ulCosto, _cosProm, TxtMoneda157.Text, 0)
        End If
        If (TxtMoneda154.Text <> 0) Then
            _ulCosto = Principal.funcion.Descripcion_Tabla("ULTIMOCOSTO", "PRODUCTOS", "CODPRODUCTO", 68, Principal.EmpCodigo)
            _cosProm = Principal.funcion.Descripcion_Tabla("COSTOPP", "PRODUCTOS", "CODPRODUCTO", 68, Principal.EmpCodigo)
            agregarDetalle_Debito(68, cChocoAg, _ulCosto, _cosProm, TxtMoneda180.Text, 0)
        End If
        If (TxtMoneda154.Text <> 0) Then
            _ulCosto = Principal.funcion.Descripcion_Tabla("ULTIMOCOSTO", "PRODUCTOS", "CODPRODUCTO", 69, Principal.EmpCodigo)
            _cosProm = Principal.funcion.Descripcion_Tabla("COSTOPP", "PRODUCTOS", "CODPRODUCTO", 69, Principal.EmpCodigo)
            agregarDetalle_Debito(69, cCocidoAg, _ulCosto, _cosProm, TxtMoneda182.Text, 0)
        End If

        ' _Total is rebuilt from the boxes, not from anything agregarDetalle_Debito returns. Each
        ' price loses its thousands dots and gets its decimal comma turned into a dot so that Val
        ' can read it. For example, "1.250,50" becomes "1250.50", and with cCortoN at 3 this adds
        ' 3751.5. Val stops at the first character it cannot parse, so "1250,50" would be read as
        ' 1250.
        _Total += Val(cCortoN) * Val(TxtMoneda70.Text.Replace(".", "").Replace(",", "."))
        _Total += Val(cLargoN) * Val(TxtMoneda71.Text.Replace(".", "").Replace(",", "."))
        _Total += Val(cCortadoN) * Val(TxtMoneda72.Text.Replace(".", "").Replace(",", "."))
        _Total += Val(cCLN) * Val(TxtMoneda73.Text.Replace(".", "").Replace(",", "."))
        _Total += Val(cCapuN) * Val(TxtMoneda74.Text.Replace(".", "").Replace(",", "."))
        _Total += Val(cChocoN) * Val(TxtMoneda76.Text.Replace(".", "").Replace(",", "."))
        _Total += Val(cCocidoN) * Val(TxtMoneda77.Text.Replace(".", "").Replace(",", "."))

        _Total += Val(cLecheN) * Val(TxtMoneda75.Text.Replace(".", "").Replace(",", "."))

        ' The cCortoN-style quantities go through Val without that replacement, so a quantity
        ' shown as "1.000" is read as 1.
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
        ' These quantities lose their dots and have the decimal comma turned into a dot, so
        ' "12,5" counts as 12.5.
        _Total += Val(TxtMoneda62.Text.Replace(".", "").Replace(",", ".")) * Val(TxtMoneda147.Text.Replace(".", "").Replace(",", "."))
        ' The remaining box-quantity rows follow the same product, each paired with the price box
        ' that was passed for it in the If chain.
        _Total += Val(TxtMoneda66.Text.Replace(".", "").Replace(",", ".")) * Val(TxtMoneda149.Text.Replace(".", "").Replace(",", "."))
        _Total += Val(TxtMoneda67.Text.Replace(".", "").Replace(",", ".")) * Val(TxtMoneda146.Text.Replace(".", "").Replace(",", "."))
        _Total += Val(TxtMoneda68.Text.Replace(".", "").Replace(",", ".")) * Val(TxtMoneda148.Text.Replace(".", "").Replace(",", "."))
        _Total += Val(TxtMoneda69.Text.Replace(".", "").Replace(",", ".")) * Val(TxtMoneda150.Text.Replace(".", "").Replace(",", "."))
        _Total += Val(TxtMoneda151.Text.Replace(".", "").Replace(",", ".")) * Val(TxtMoneda152.Text.Replace(".", "").Replace(",", "."))
        ' Only rows from the If chain are summed here. The gram rows for products 7, 8 and 9 add
        ' detail lines but nothing to _Total.
        _Total += Val(cCafeNAg) * Val(TxtMoneda155.Text.Replace(".", "").Replace(",", "."))
        ' Rows 65 and 66 are both priced from TxtMoneda155, matching the price both were given in
        ' agregarDetalle_Debito.
        _Total += Val(cCafeGAg) * Val(TxtMoneda155.Text.Replace(".", "").Replace(",", "."))
        _Total += Val(cLecheAg) * Val(TxtMoneda157.Text.Replace(".", "").Replace(",", "."))
        ' Rows 68 and 69 take their prices from TxtMoneda180 and TxtMoneda182, the same boxes
        ' passed to their detail lines.
        _Total += Val(cChocoAg) * Val(TxtMoneda180.Text.Replace(".", "").Replace(",", "."))
        _Total += Val(cCocidoAg) * Val(TxtMoneda182.Text.Replace(".", "").Replace(",", "."))

        ' The per-row subtotals repeat the quantity times price products for the N, B and G rows
        ' only. The target boxes do not follow row order: cCortoN goes to TxtMoneda145, cLecheN to
        ' TxtMoneda184, cChocoN to TxtMoneda153, and the rest of the N group to TxtMoneda183 to
        ' TxtMoneda188.
        TxtMoneda145.Text = Val(cCortoN) * Val(TxtMoneda70.Text.Replace(".", "").Replace(",", "."))
        TxtMoneda188.Text = Val(cLargoN) * Val(TxtMoneda71.Text.Replace(".", "").Replace(",", "."))
        TxtMoneda187.Text = Val(cCortadoN) * Val(TxtMoneda72.Text.Replace(".", "").Replace(",", "."))
        TxtMoneda186.Text = Val(cCLN) * Val(TxtMoneda73.Text.Replace(".", "").Replace(",", "."))
        TxtMoneda185.Text = Val(cCapuN) * Val(TxtMoneda74.Text.Replace(".", "").Replace(",", "."))
        TxtMoneda184.Text = Val(cLecheN) * Val(TxtMoneda75.Text.Replace(".", "").Replace(",", "."))
        TxtMoneda153.Text = Val(cChocoN) * Val(TxtMoneda76.Text.Replace(".", "").Replace(",", "."))
        TxtMoneda183.Text = Val(cCocidoN) * Val(TxtMoneda77.Text.Replace(".", "").Replace(",", "."))
        ' The B subtotals fill TxtMoneda197 to TxtMoneda204, with chocolate at 197 and cocido at
        ' 198, out of row order.
        TxtMoneda204.Text = Val(cCortoB) * Val(TxtMoneda129.Text.Replace(".", "").Replace(",", "."))
        TxtMoneda203.Text = Val(cLargoB) * Val(TxtMoneda130.Text.Replace(".", "").Replace(",", "."))
        TxtMoneda202.Text = Val(cCortadoB) * Val(TxtMoneda131.Text.Replace(".", "").Replace(",", "."))
        TxtMoneda201.Text = Val(cCLB) * Val(TxtMoneda132.Text.Replace(".", "").Replace(",", "."))
        TxtMoneda200.Text = Val(cCapuB) * Val(TxtMoneda133.Text.Replace(".", "").Replace(",", "."))
        TxtMoneda199.Text = Val(cLecheB) * Val(TxtMoneda134.Text.Replace(".", "").Replace(",", "."))
        TxtMoneda197.Text = Val(cChocoB) * Val(TxtMoneda135.Text.Replace(".", "").Replace(",", "."))
        TxtMoneda198.Text = Val(cCocidoB) * Val(TxtMoneda136.Text.Replace(".", "").Replace(",", "."))
        ' The G subtotals fill TxtMoneda189 to TxtMoneda196, running from cCortoG at 196 down to
        ' cChocoG at 189.
        TxtMoneda196.Text = Val(cCortoG) * Val(TxtMoneda137.Text.Replace(".", "").Replace(",", "."))
        TxtMoneda195.Text = Val(cLargoG) * Val(TxtMoneda138.Text.Replace(".", "").Replace(",", "."))
        TxtMoneda194.Text = Val(cCortadoG) * Val(TxtMoneda139.Text.Replace(".", "").Replace(",", "."))
        TxtMoneda193.Text = Val(cCLG) * Val(TxtMoneda140.Text.Replace(".", "").Replace(",", "."))
        TxtMoneda192.Text = Val(cCapuG) * Val(TxtMoneda141.Text.Replace(".", "").Replace(",", "."))
        TxtMoneda191.Text = Val(cLecheG) * Val(TxtMoneda142.Text.Replace(".", "").Replace(",", "."))
        TxtMoneda189.Text = Val(cChocoG) * Val(TxtMoneda143.Text.Replace(".", "").Replace(",", "."))
        TxtMoneda190.Text = Val(cCocidoG) * Val(TxtMoneda144.Text.Replace(".", "").Replace(",", "."))
        ' TxtMoneda51 receives the unformatted _Total as text before its Validated handler is
        ' called directly with Nothing for both sender and event arguments, so that handler cannot
        ' rely on either one.
        TxtMoneda51.Text = _Total
        TxtMoneda51_Validated(Nothing, Nothing)
        ' After validation, TextoText is given _Total again, and TxtMoneda52 is passed its own
        ' current text, so both boxes end up going through TextoText with their final values.
        TxtMoneda51.TextoText(_Total)
        TxtMoneda52.TextoText(TxtMoneda52.Text)

    End Sub
#End Region
End Class
End Namespace

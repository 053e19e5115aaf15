' Turns the debit form's quantity and price boxes into debit detail lines and a money total.
' Cargar_DetVentas first runs Cantidades and GramosCafe, then reads quantity fields such as
' cCortoN or grNescafe alongside the TxtMoneda boxes. For each row with a nonzero entry, it
' fetches the ULTIMOCOSTO and COSTOPP values of a product in PRODUCTOS for EmpCodigo into the
' shared fields _ulCosto and _cosProm, then passes them straight to agregarDetalle_Debito. A
' second pass multiplies quantity by unit price for every row, sums the results into _Total and
' pushes that total into TxtMoneda51 and its Validated handler. Option Strict Off lets numbers be
' assigned straight to Text properties here.
Option Strict Off
Option Explicit On

imports System.Math
Imports CrystalDecisions.CrystalReports.Engine

Imports CrystalDecisions.Shared

Namespace Stock
Partial Public Class DebitosMod
    Inherits System.Windows.Forms.Form
    ''' <summary>
    ''' Rows are handled in fixed groups: plain servings, loose coffee, ground coffee, rows whose
    ''' box is itself the quantity, coffee by grams, and the aguita rows. _ulCosto and _cosProm are
    ''' shared by every row, so each lookup pair must stay directly before its own
    ''' agregarDetalle_Debito call, or a row would be sent another product's costs.
    ''' </summary>
    Private Sub Cargar_DetVentas()
        ' Cantidades and GramosCafe run ahead of every read of the quantity fields (cCortoN,
        ' grNescafe and the like) that the rows below use.
        Cantidades()
        GramosCafe()
        ' Zeroing _Total here makes each call start the sum from scratch rather than adding to the
        ' total of an earlier call.
        _ulCosto = 0
        _cosProm = 0
        _Total = 0
        ' Empty TxtMoneda boxes directly inside GroupBox11 are filled with 0, so the CDbl tests
        ' below do not get an empty string, which CDbl rejects with an InvalidCastException.
        ' Controls are visited one level deep only, so boxes inside nested containers are not
        ' touched by this loop.
        For Each ctl As Control In GroupBox11.Controls
            If TypeOf ctl Is TxtMoneda.TxtMoneda Then
                If ctl.Text = "" Then
                    ' Under Option Strict Off the integer 0 is converted to the text "0" on
                    ' assignment.
                    ctl.Text = 0
                End If
            End If
        Next
        '________________________FIN DE VALIDACIOn
        'Carga Debito
        If CDbl(TxtMoneda32.Text) <> 0 Or CDbl(TxtMoneda17.Text) <> 0 Then
            ' A row is entered when either of its two boxes is nonzero. The lookup reads the
            ' ULTIMOCOSTO and COSTOPP columns of the PRODUCTOS row whose CODPRODUCTO is 1 for
            ' company EmpCodigo.
            _ulCosto = funcion.Descripcion_Tabla("ULTIMOCOSTO", "PRODUCTOS", "CODPRODUCTO", 1, EmpCodigo)
            _cosProm = funcion.Descripcion_Tabla("COSTOPP", "PRODUCTOS", "CODPRODUCTO", 1, EmpCodigo)
            ' The detail line gets the product code, the quantity field cCortoN, both costs just
            ' read and the unit price text from TxtMoneda70. The same code, quantity field and
            ' price box pattern repeats for the following rows.
            agregarDetalle_Debito(1, cCortoN, _ulCosto, _cosProm, TxtMoneda70.Text)
        End If
        If CDbl(TxtMoneda33.Text) <> 0 Or CDbl(TxtMoneda178.Text) <> 0 Then
            _ulCosto = funcion.Descripcion_Tabla("ULTIMOCOSTO", "PRODUCTOS", "CODPRODUCTO", 2, EmpCodigo)
            _cosProm = funcion.Descripcion_Tabla("COSTOPP", "PRODUCTOS", "CODPRODUCTO", 2, EmpCodigo)
            agregarDetalle_Debito(2, cLargoN, _ulCosto, _cosProm, TxtMoneda71.Text)
        End If
        If CDbl(TxtMoneda34.Text) <> 0 Or CDbl(TxtMoneda177.Text) <> 0 Then
            _ulCosto = funcion.Descripcion_Tabla("ULTIMOCOSTO", "PRODUCTOS", "CODPRODUCTO", 3, EmpCodigo)
            _cosProm = funcion.Descripcion_Tabla("COSTOPP", "PRODUCTOS", "CODPRODUCTO", 3, EmpCodigo)
            agregarDetalle_Debito(3, cCortadoN, _ulCosto, _cosProm, TxtMoneda72.Text)
        End If
        If CDbl(TxtMoneda36.Text) <> 0 Or CDbl(TxtMoneda176.Text) <> 0 Then
            _ulCosto = funcion.Descripcion_Tabla("ULTIMOCOSTO", "PRODUCTOS", "CODPRODUCTO", 4, EmpCodigo)
            _cosProm = funcion.Descripcion_Tabla("COSTOPP", "PRODUCTOS", "CODPRODUCTO", 4, EmpCodigo)
            agregarDetalle_Debito(4, cCLN, _ulCosto, _cosProm, TxtMoneda73.Text)
        End If
        If CDbl(TxtMoneda37.Text) <> 0 Or CDbl(TxtMoneda175.Text) <> 0 Then
            _ulCosto = funcion.Descripcion_Tabla("ULTIMOCOSTO", "PRODUCTOS", "CODPRODUCTO", 5, EmpCodigo)
            _cosProm = funcion.Descripcion_Tabla("COSTOPP", "PRODUCTOS", "CODPRODUCTO", 5, EmpCodigo)
            agregarDetalle_Debito(5, cCapuN, _ulCosto, _cosProm, TxtMoneda74.Text)
        End If
        If CDbl(TxtMoneda38.Text) <> 0 Or CDbl(TxtMoneda174.Text) <> 0 Then
            ' Here the costs come from product 10 but the detail line is recorded under code 36.
            ' In several rows the lookup code and the detail code differ, so each pair has to be
            ' kept as written when rows are edited.
            _ulCosto = funcion.Descripcion_Tabla("ULTIMOCOSTO", "PRODUCTOS", "CODPRODUCTO", 10, EmpCodigo)
            _cosProm = funcion.Descripcion_Tabla("COSTOPP", "PRODUCTOS", "CODPRODUCTO", 10, EmpCodigo)
            agregarDetalle_Debito(36, cLecheN, _ulCosto, _cosProm, TxtMoneda75.Text)
        End If
        If CDbl(TxtMoneda39.Text) <> 0 Or CDbl(TxtMoneda172.Text) <> 0 Then
            _ulCosto = funcion.Descripcion_Tabla("ULTIMOCOSTO", "PRODUCTOS", "CODPRODUCTO", 11, EmpCodigo)
            _cosProm = funcion.Descripcion_Tabla("COSTOPP", "PRODUCTOS", "CODPRODUCTO", 11, EmpCodigo)
            agregarDetalle_Debito(37, cChocoN, _ulCosto, _cosProm, TxtMoneda76.Text)
        End If
        If CDbl(TxtMoneda40.Text) <> 0 Or CDbl(TxtMoneda173.Text) <> 0 Then
            _ulCosto = funcion.Descripcion_Tabla("ULTIMOCOSTO", "PRODUCTOS", "CODPRODUCTO", 6, EmpCodigo)
            _cosProm = funcion.Descripcion_Tabla("COSTOPP", "PRODUCTOS", "CODPRODUCTO", 6, EmpCodigo)
            agregarDetalle_Debito(6, cCocidoN, _ulCosto, _cosProm, TxtMoneda77.Text)
        End If
        'debito cafe suelto
        If CDbl(TxtMoneda42.Text) <> 0 Or CDbl(TxtMoneda41.Text) <> 0 Then
            ' The loose coffee rows reuse the cost lookups of products 1 to 6, 10 and 11 but
            ' record their details under codes 20 to 24 and 30 to 32. A row's costs therefore
            ' follow its base product while its detail code is distinct.
            _ulCosto = funcion.Descripcion_Tabla("ULTIMOCOSTO", "PRODUCTOS", "CODPRODUCTO", 1, EmpCodigo)
            _cosProm = funcion.Descripcion_Tabla("COSTOPP", "PRODUCTOS", "CODPRODUCTO", 1, EmpCodigo)
            agregarDetalle_Debito(20, cCortoB, _ulCosto, _cosProm, TxtMoneda129.Text)
        End If
        If CDbl(TxtMoneda43.Text) <> 0 Or CDbl(TxtMoneda164.Text) <> 0 Then
            _ulCosto = funcion.Descripcion_Tabla("ULTIMOCOSTO", "PRODUCTOS", "CODPRODUCTO", 2, EmpCodigo)
            _cosProm = funcion.Descripcion_Tabla("COSTOPP", "PRODUCTOS", "CODPRODUCTO", 2, EmpCodigo)
            agregarDetalle_Debito(21, cLargoB, _ulCosto, _cosProm, TxtMoneda130.Text)
        End If
        If CDbl(TxtMoneda44.Text) <> 0 Or CDbl(TxtMoneda163.Text) <> 0 Then
            _ulCosto = funcion.Descripcion_Tabla("ULTIMOCOSTO", "PRODUCTOS", "CODPRODUCTO", 3, EmpCodigo)
            _cosProm = funcion.Descripcion_Tabla("COSTOPP", "PRODUCTOS", "CODPRODUCTO", 3, EmpCodigo)
            agregarDetalle_Debito(22, cCortadoB, _ulCosto, _cosProm, TxtMoneda131.Text)
        End If
        If CDbl(TxtMoneda45.Text) <> 0 Or CDbl(TxtMoneda162.Text) <> 0 Then
            _ulCosto = funcion.Descripcion_Tabla("ULTIMOCOSTO", "PRODUCTOS", "CODPRODUCTO", 4, EmpCodigo)
            _cosProm = funcion.Descripcion_Tabla("COSTOPP", "PRODUCTOS", "CODPRODUCTO", 4, EmpCodigo)
            agregarDetalle_Debito(23, cCLB, _ulCosto, _cosProm, TxtMoneda132.Text)
        End If
        If CDbl(TxtMoneda46.Text) <> 0 Or CDbl(TxtMoneda161.Text) <> 0 Then
            _ulCosto = funcion.Descripcion_Tabla("ULTIMOCOSTO", "PRODUCTOS", "CODPRODUCTO", 5, EmpCodigo)
            _cosProm = funcion.Descripcion_Tabla("COSTOPP", "PRODUCTOS", "CODPRODUCTO", 5, EmpCodigo)
            agregarDetalle_Debito(24, cCapuB, _ulCosto, _cosProm, TxtMoneda133.Text)
        End If

        If CDbl(TxtMoneda47.Text) <> 0 Or CDbl(TxtMoneda160.Text) <> 0 Then
            _ulCosto = funcion.Descripcion_Tabla("ULTIMOCOSTO", "PRODUCTOS", "CODPRODUCTO", 10, EmpCodigo)
            _cosProm = funcion.Descripcion_Tabla("COSTOPP", "PRODUCTOS", "CODPRODUCTO", 10, EmpCodigo)
            agregarDetalle_Debito(30, cLecheB, _ulCosto, _cosProm, TxtMoneda134.Text)
        End If
        If CDbl(TxtMoneda48.Text) <> 0 Or CDbl(TxtMoneda158.Text) <> 0 Then
            _ulCosto = funcion.Descripcion_Tabla("ULTIMOCOSTO", "PRODUCTOS", "CODPRODUCTO", 11, EmpCodigo)
            _cosProm = funcion.Descripcion_Tabla("COSTOPP", "PRODUCTOS", "CODPRODUCTO", 11, EmpCodigo)
            agregarDetalle_Debito(31, cChocoB, _ulCosto, _cosProm, TxtMoneda135.Text)
        End If
        If CDbl(TxtMoneda49.Text) <> 0 Or CDbl(TxtMoneda159.Text) <> 0 Then
            _ulCosto = funcion.Descripcion_Tabla("ULTIMOCOSTO", "PRODUCTOS", "CODPRODUCTO", 6, EmpCodigo)
            _cosProm = funcion.Descripcion_Tabla("COSTOPP", "PRODUCTOS", "CODPRODUCTO", 6, EmpCodigo)
            agregarDetalle_Debito(32, cCocidoB, _ulCosto, _cosProm, TxtMoneda136.Text)
        End If
        'debito  cafe molido
        If CDbl(TxtMoneda53.Text) <> 0 Or CDbl(TxtMoneda50.Text) <> 0 Then
            ' Ground coffee rows follow the same scheme, with the G quantity fields, detail codes
            ' 25 to 29 and 33 to 35, and price boxes 137 to 144.
            _ulCosto = funcion.Descripcion_Tabla("ULTIMOCOSTO", "PRODUCTOS", "CODPRODUCTO", 1, EmpCodigo)
            _cosProm = funcion.Descripcion_Tabla("COSTOPP", "PRODUCTOS", "CODPRODUCTO", 1, EmpCodigo)
            agregarDetalle_Debito(25, cCortoG, _ulCosto, _cosProm, TxtMoneda137.Text)
        End If
        If CDbl(TxtMoneda54.Text) <> 0 Or CDbl(TxtMoneda171.Text) <> 0 Then
            _ulCosto = funcion.Descripcion_Tabla("ULTIMOCOSTO", "PRODUCTOS", "CODPRODUCTO", 2, EmpCodigo)
            _cosProm = funcion.Descripcion_Tabla("COSTOPP", "PRODUCTOS", "CODPRODUCTO", 2, EmpCodigo)
            agregarDetalle_Debito(26, cLargoG, _ulCosto, _cosProm, TxtMoneda138.Text)
        End If
        If CDbl(TxtMoneda55.Text) <> 0 Or CDbl(TxtMoneda170.Text) <> 0 Then
            _ulCosto = funcion.Descripcion_Tabla("ULTIMOCOSTO", "PRODUCTOS", "CODPRODUCTO", 3, EmpCodigo)
            _cosProm = funcion.Descripcion_Tabla("COSTOPP", "PRODUCTOS", "CODPRODUCTO", 3, EmpCodigo)
            agregarDetalle_Debito(27, cCortadoG, _ulCosto, _cosProm, TxtMoneda139.Text)
        End If
        If CDbl(TxtMoneda56.Text) <> 0 Or CDbl(TxtMoneda169.Text) <> 0 Then
            _ulCosto = funcion.Descripcion_Tabla("ULTIMOCOSTO", "PRODUCTOS", "CODPRODUCTO", 4, EmpCodigo)
            _cosProm = funcion.Descripcion_Tabla("COSTOPP", "PRODUCTOS", "CODPRODUCTO", 4, EmpCodigo)
            agregarDetalle_Debito(28, cCLG, _ulCosto, _cosProm, TxtMoneda140.Text)
        End If
        If CDbl(TxtMoneda57.Text) <> 0 Or CDbl(TxtMoneda168.Text) <> 0 Then
            _ulCosto = funcion.Descripcion_Tabla("ULTIMOCOSTO", "PRODUCTOS", "CODPRODUCTO", 5, EmpCodigo)
            _cosProm = funcion.Descripcion_Tabla("COSTOPP", "PRODUCTOS", "CODPRODUCTO", 5, EmpCodigo)
            agregarDetalle_Debito(29, cCapuG, _ulCosto, _cosProm, TxtMoneda141.Text)
        End If
        If CDbl(TxtMoneda58.Text) <> 0 Or CDbl(TxtMoneda167.Text) <> 0 Then
            _ulCosto = funcion.Descripcion_Tabla("ULTIMOCOSTO", "PRODUCTOS", "CODPRODUCTO", 10, EmpCodigo)
            _cosProm = funcion.Descripcion_Tabla("COSTOPP", "PRODUCTOS", "CODPRODUCTO", 10, EmpCodigo)
            agregarDetalle_Debito(33, cLecheG, _ulCosto, _cosProm, TxtMoneda142.Text)
        End If
        If CDbl(TxtMoneda59.Text) <> 0 Or CDbl(TxtMoneda165.Text) <> 0 Then
            _ulCosto = funcion.Descripcion_Tabla("ULTIMOCOSTO", "PRODUCTOS", "CODPRODUCTO", 11, EmpCodigo)
            _cosProm = funcion.Descripcion_Tabla("COSTOPP", "PRODUCTOS", "CODPRODUCTO", 11, EmpCodigo)
            agregarDetalle_Debito(34, cChocoG, _ulCosto, _cosProm, TxtMoneda143.Text)
        End If

        If CDbl(TxtMoneda60.Text) <> 0 Or CDbl(TxtMoneda166.Text) <> 0 Then
            _ulCosto = funcion.Descripcion_Tabla("ULTIMOCOSTO", "PRODUCTOS", "CODPRODUCTO", 6, EmpCodigo)
            _cosProm = funcion.Descripcion_Tabla("COSTOPP", "PRODUCTOS", "CODPRODUCTO", 6, EmpCodigo)
            agregarDetalle_Debito(35, cCocidoG, _ulCosto, _cosProm, TxtMoneda144.Text)
        End If

        'cafe dolche 
        If CDbl(TxtMoneda67.Text) <> 0 Then
            ' In these rows the box TxtMoneda67 is both the only condition tested and the
            ' quantity, passed on as its text. The lookup code and the detail code are the same
            ' (15), as in the rows that follow.
            _ulCosto = funcion.Descripcion_Tabla("ULTIMOCOSTO", "PRODUCTOS", "CODPRODUCTO", 15, EmpCodigo)
            _cosProm = funcion.Descripcion_Tabla("COSTOPP", "PRODUCTOS", "CODPRODUCTO", 15, EmpCodigo)
            agregarDetalle_Debito(15, TxtMoneda67.Text, _ulCosto, _cosProm, TxtMoneda146.Text)
        End If
        If CDbl(TxtMoneda62.Text) <> 0 Then
            _ulCosto = funcion.Descripcion_Tabla("ULTIMOCOSTO", "PRODUCTOS", "CODPRODUCTO", 14, EmpCodigo)
            _cosProm = funcion.Descripcion_Tabla("COSTOPP", "PRODUCTOS", "CODPRODUCTO", 14, EmpCodigo)
            agregarDetalle_Debito(14, TxtMoneda62.Text, _ulCosto, _cosProm, TxtMoneda147.Text)
        End If
        If CDbl(TxtMoneda68.Text) <> 0 Then
            _ulCosto = funcion.Descripcion_Tabla("ULTIMOCOSTO", "PRODUCTOS", "CODPRODUCTO", 16, EmpCodigo)
            _cosProm = funcion.Descripcion_Tabla("COSTOPP", "PRODUCTOS", "CODPRODUCTO", 16, EmpCodigo)
            agregarDetalle_Debito(16, TxtMoneda68.Text, _ulCosto, _cosProm, TxtMoneda148.Text)
        End If
        If CDbl(TxtMoneda66.Text) <> 0 Then
            _ulCosto = funcion.Descripcion_Tabla("ULTIMOCOSTO", "PRODUCTOS", "CODPRODUCTO", 17, EmpCodigo)
            _cosProm = funcion.Descripcion_Tabla("COSTOPP", "PRODUCTOS", "CODPRODUCTO", 17, EmpCodigo)
            agregarDetalle_Debito(17, TxtMoneda66.Text, _ulCosto, _cosProm, TxtMoneda149.Text)
        End If

        If CDbl(TxtMoneda69.Text) <> 0 Then
            _ulCosto = funcion.Descripcion_Tabla("ULTIMOCOSTO", "PRODUCTOS", "CODPRODUCTO", 13, EmpCodigo)
            _cosProm = funcion.Descripcion_Tabla("COSTOPP", "PRODUCTOS", "CODPRODUCTO", 13, EmpCodigo)
            agregarDetalle_Debito(13, TxtMoneda69.Text, _ulCosto, _cosProm, TxtMoneda150.Text)
        End If

        If CDbl(TxtMoneda151.Text) <> 0 Then
            _ulCosto = funcion.Descripcion_Tabla("ULTIMOCOSTO", "PRODUCTOS", "CODPRODUCTO", 19, EmpCodigo)
            _cosProm = funcion.Descripcion_Tabla("COSTOPP", "PRODUCTOS", "CODPRODUCTO", 19, EmpCodigo)
            agregarDetalle_Debito(19, TxtMoneda151.Text, _ulCosto, _cosProm, TxtMoneda152.Text)

        End If
        ' The gram rows use Val rather than CDbl, so an empty or non-numeric grNescafe reads as 0
        ' and the row is skipped. The test is > 0, so negative amounts are skipped too. The price
        ' comes from the field _PreNesc rather than from a box.
        If Val(grNescafe) > 0 Then
            _ulCosto = funcion.Descripcion_Tabla("ULTIMOCOSTO", "PRODUCTOS", "CODPRODUCTO", 8, EmpCodigo)
            _cosProm = funcion.Descripcion_Tabla("COSTOPP", "PRODUCTOS", "CODPRODUCTO", 8, EmpCodigo)
            agregarDetalle_Debito(8, grNescafe, _ulCosto, _cosProm, _PreNesc)
        End If
        If Val(grBelen) > 0 Then
            _ulCosto = funcion.Descripcion_Tabla("ULTIMOCOSTO", "PRODUCTOS", "CODPRODUCTO", 9, EmpCodigo)
            _cosProm = funcion.Descripcion_Tabla("COSTOPP", "PRODUCTOS", "CODPRODUCTO", 9, EmpCodigo)
            agregarDetalle_Debito(9, grBelen, _ulCosto, _cosProm, _PreBelen)
        End If
        If Val(grGrano) > 0 Then
            _ulCosto = funcion.Descripcion_Tabla("ULTIMOCOSTO", "PRODUCTOS", "CODPRODUCTO", 7, EmpCodigo)
            _cosProm = funcion.Descripcion_Tabla("COSTOPP", "PRODUCTOS", "CODPRODUCTO", 7, EmpCodigo)
            agregarDetalle_Debito(7, grGrano, _ulCosto, _cosProm, _PreGrano)
        End If
        

        'Aguita
        If CDbl(TxtMoneda154.Text) <> 0 Then
            ' All five aguita rows test the same box, TxtMoneda154, so they are added or skipped
            ' together. Their quantities come from fields such as cCafeNAg.
            _ulCosto = funcion.Descripcion_Tabla("ULTIMOCOSTO", "PRODUCTOS", "CODPRODUCTO", 65, EmpCodigo)
            _cosProm = funcion.Descripcion_Tabla("COSTOPP", "PRODUCTOS", "CODPRODUCTO", 65, EmpCodigo)
            agregarDetalle_Debito(65, cCafeNAg, _ulCosto, _cosProm, TxtMoneda155.Text)
        End If
        If CDbl(TxtMoneda154.Text) <> 0 Then
            ' Products 65 and 66 are both priced from the same box, TxtMoneda155.
            _ulCosto = funcion.Descripcion_Tabla("ULTIMOCOSTO", "PRODUCTOS", "CODPRODUCTO", 66, EmpCodigo)
            _cosProm = funcion.Descripcion_Tabla("COSTOPP", "PRODUCTOS", "CODPRODUCTO", 66, EmpCodigo)
            agregarDetalle_Debito(66, cCafeGAg, _ulCosto, _cosProm, TxtMoneda155.Text)
        End If

        If CDbl(TxtMoneda154.Text) <> 0 Then
            _ulCosto = funcion.Descripcion_Tabla("ULTIMOCOSTO", "PRODUCTOS", "CODPRODUCTO", 67, EmpCodigo)
            _cosProm = funcion.Descripcion_Tabla("COSTOPP", "PRODUCTOS", "CODPRODUCTO", 67, EmpCodigo)
            agregarDetalle_Debito(67, cLecheAg, _ulCosto, _cosProm, TxtMoneda157.Text)
        End If
        If CDbl(TxtMoneda154.Text) <> 0 Then
            _ulCosto = funcion.Descripcion_Tabla("ULTIMOCOSTO", "PRODUCTOS", "CODPRODUCTO", 68, EmpCodigo)
            _cosProm = funcion.Descripcion_Tabla("COSTOPP", "PRODUCTOS", "CODPRODUCTO", 68, EmpCodigo)
            agregarDetalle_Debito(68, cChocoAg, _ulCosto, _cosProm, TxtMoneda180.Text)
        End If

        If CDbl(TxtMoneda154.Text) <> 0 Then
            _ulCosto = funcion.Descripcion_Tabla("ULTIMOCOSTO", "PRODUCTOS", "CODPRODUCTO", 69, EmpCodigo)
            _cosProm = funcion.Descripcion_Tabla("COSTOPP", "PRODUCTOS", "CODPRODUCTO", 69, EmpCodigo)
            agregarDetalle_Debito(69, cCocidoAg, _ulCosto, _cosProm, TxtMoneda182.Text)
        End If
        '_________________TOTALES DE LA COLUMNA CORTO
        _Total += Val(cCortoN) * Val(TxtMoneda70.Text.Replace(".", "").Replace(",", "."))
        ' Each term multiplies a quantity by a unit price. The price text has its "." thousands
        ' separators removed and its "," turned into ".", because Val only reads "." as a decimal
        ' point. For example, quantity 3 with price "1.250,50" becomes "1250.50", adding 3 ×
        ' 1250.5 = 3751.5 to _Total.
        _Total += Val(cLargoN) * Val(TxtMoneda71.Text.Replace(".", "").Replace(",", "."))
        _Total += Val(cCortadoN) * Val(TxtMoneda72.Text.Replace(".", "").Replace(",", "."))
        _Total += Val(cCLN) * Val(TxtMoneda73.Text.Replace(".", "").Replace(",", "."))
        _Total += Val(cCapuN) * Val(TxtMoneda74.Text.Replace(".", "").Replace(",", "."))
        _Total += Val(cChocoN) * Val(TxtMoneda76.Text.Replace(".", "").Replace(",", "."))
        _Total += Val(cCocidoN) * Val(TxtMoneda77.Text.Replace(".", "").Replace(",", "."))
        ' Term order does not change the sum. Each leche term still pairs its field with the same
        ' price box used in its detail call (TxtMoneda75, 134 and 142).
        _Total += Val(cLecheN) * Val(TxtMoneda75.Text.Replace(".", "").Replace(",", "."))

        ' Each loose and ground coffee term uses the same price box as its agregarDetalle_Debito
        ' call above, so the total and the details read their prices from the same boxes.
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

        ' These counts lose their "." and have the decimal "," turned into ".", so "2,5" counts
        ' as 2.5.
        _Total += Val(TxtMoneda67.Text.Replace(".", "").Replace(",", ".")) * Val(TxtMoneda146.Text.Replace(".", "").Replace(",", "."))
        _Total += Val(TxtMoneda62.Text.Replace(".", "").Replace(",", ".")) * Val(TxtMoneda147.Text.Replace(".", "").Replace(",", "."))
        _Total += Val(TxtMoneda68.Text.Replace(".", "").Replace(",", ".")) * Val(TxtMoneda148.Text.Replace(".", "").Replace(",", "."))
        _Total += Val(TxtMoneda66.Text.Replace(".", "").Replace(",", ".")) * Val(TxtMoneda149.Text.Replace(".", "").Replace(",", "."))
        _Total += Val(TxtMoneda69.Text.Replace(".", "").Replace(",", ".")) * Val(TxtMoneda150.Text.Replace(".", "").Replace(",", "."))

        ' TxtMoneda151 is both this row's condition and its quantity above, paired here with price
        ' box TxtMoneda152.
        _Total += Val(TxtMoneda151.Text.Replace(".", "").Replace(",", ".")) * Val(TxtMoneda152.Text.Replace(".", "").Replace(",", "."))

        'Agregando aguita
        _Total += Val(cCafeNAg) * Val(TxtMoneda155.Text.Replace(".", "").Replace(",", "."))
        ' Both coffee aguita terms use TxtMoneda155 as their price, as in the detail calls for
        ' codes 65 and 66. These terms are summed even when TxtMoneda154 is zero and the aguita
        ' details were skipped.
        _Total += Val(cCafeGAg) * Val(TxtMoneda155.Text.Replace(".", "").Replace(",", "."))
        _Total += Val(cLecheAg) * Val(TxtMoneda157.Text.Replace(".", "").Replace(",", "."))
        _Total += Val(cChocoAg) * Val(TxtMoneda180.Text.Replace(".", "").Replace(",", "."))
        _Total += Val(cCocidoAg) * Val(TxtMoneda182.Text.Replace(".", "").Replace(",", "."))

        ' With Option Strict Off, the Double _Total is converted to text using the current
        ' culture.
        TxtMoneda51.Text = _Total
        ' The Validated handler is called directly, with Nothing for both sender and event
        ' arguments, so its logic runs now instead of waiting for the user to leave the box.
        TxtMoneda51_Validated(Nothing, Nothing)
        ' TextoText, a member of the TxtMoneda control, is then given the numeric total itself
        ' rather than the converted text.
        TxtMoneda51.TextoText(_Total)
        ' TxtMoneda52 is passed its own current text through TextoText, after TxtMoneda51's
        ' handler has run.
        TxtMoneda52.TextoText(TxtMoneda52.Text)

    End Sub
    

 

End Class
End Namespace

' Builds the detail lines of a debit from the form's entry boxes and then recomputes its money
' total. It first refreshes the cached counts and coffee grams, then forces empty money boxes in
' GroupBox11 to "0" so the numeric comparisons that follow can run. Next it walks a fixed list of
' products: for each row whose gate is nonzero, it reads ULTIMOCOSTO and COSTOPP from PRODUCTOS
' into the shared fields _ulCosto and _cosProm and passes them to agregarDetalle_Debito with a
' product code, quantity and unit price. Last, it sums quantity times price into _Total, writes
' the subtotal of each N, B and G row into display boxes, and pushes the total into TxtMoneda51
' and through its Validated handler.
Imports Funcion
Imports System.Data.SqlClient
Imports BD
Imports CrystalDecisions.Shared
Imports CrystalDecisions.CrystalReports.Engine

Namespace Stock
Partial Public Class Debitos2
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Cantidades and GramosCafe run first because every later step reads what they leave behind:
    ''' the c-prefixed counts, the gr-prefixed gram values and the _Pre prices. Calling this twice
    ''' is harmless for the total, because _Total is zeroed before each run. Each
    ''' agregarDetalle_Debito call is made again on every run, though.
    ''' </summary>
    Private Sub Cargar_DetVentas()
        Cantidades()
        GramosCafe()
        ' _ulCosto, _cosProm and _Total are form-level fields shared with other members, so they
        ' are reset here. Without this reset, _Total would keep growing across calls. A stale cost
        ' could also reach a row if a lookup were ever skipped.
        _ulCosto = 0
        _cosProm = 0
        _Total = 0
        ' With Option Strict off, a comparison such as Text <> 0 converts the string to a Double,
        ' and an empty string throws InvalidCastException. Writing "0" into each empty TxtMoneda
        ' inside GroupBox11 avoids that throw, and such a row then compares as zero and is
        ' skipped. Boxes outside GroupBox11 are not touched by this loop.
        For Each ctl As Control In GroupBox11.Controls
            If TypeOf ctl Is TxtMoneda.TxtMoneda Then
                If ctl.Text = "" Then
                    ' The integer 0 is implicitly converted to the string "0" here.
                    ctl.Text = 0
                End If
            End If
        Next

        ' A row is added when either of its two paired boxes is nonzero. Because Or does not
        ' short-circuit, both boxes are always converted. The quantity passed on is the cached
        ' variable (here cCortoN), not either gate box.
        If (TxtMoneda32.Text <> 0 Or TxtMoneda17.Text <> 0) Then
            ' Both lookups read one column of PRODUCTOS where CODPRODUCTO equals the given code,
            ' scoped by EmpCodigo. Their results overwrite the shared cost fields, and the very
            ' next call then consumes them.
            _ulCosto = funcion.Descripcion_Tabla("ULTIMOCOSTO", "PRODUCTOS", "CODPRODUCTO", 1, EmpCodigo)
            _cosProm = funcion.Descripcion_Tabla("COSTOPP", "PRODUCTOS", "CODPRODUCTO", 1, EmpCodigo)
            ' Arguments are, in order: detail product code, quantity, last cost, COSTOPP value,
            ' the price box text and a 0L. In these first rows the detail code matches the code
            ' used for the cost lookup.
            agregarDetalle_Debito(1, cCortoN, _ulCosto, _cosProm, TxtMoneda70.Text, 0L)
        End If
        If (TxtMoneda33.Text <> 0 Or TxtMoneda178.Text <> 0) Then
            _ulCosto = funcion.Descripcion_Tabla("ULTIMOCOSTO", "PRODUCTOS", "CODPRODUCTO", 2, EmpCodigo)
            _cosProm = funcion.Descripcion_Tabla("COSTOPP", "PRODUCTOS", "CODPRODUCTO", 2, EmpCodigo)
            agregarDetalle_Debito(2, cLargoN, _ulCosto, _cosProm, TxtMoneda71.Text, 0L)
        End If
        If (TxtMoneda34.Text <> 0 Or TxtMoneda177.Text <> 0) Then
            _ulCosto = funcion.Descripcion_Tabla("ULTIMOCOSTO", "PRODUCTOS", "CODPRODUCTO", 3, EmpCodigo)
            _cosProm = funcion.Descripcion_Tabla("COSTOPP", "PRODUCTOS", "CODPRODUCTO", 3, EmpCodigo)
            agregarDetalle_Debito(3, cCortadoN, _ulCosto, _cosProm, TxtMoneda72.Text, 0L)
        End If
        If (TxtMoneda36.Text <> 0 Or TxtMoneda176.Text <> 0) Then
            _ulCosto = funcion.Descripcion_Tabla("ULTIMOCOSTO", "PRODUCTOS", "CODPRODUCTO", 4, EmpCodigo)
            _cosProm = funcion.Descripcion_Tabla("COSTOPP", "PRODUCTOS", "CODPRODUCTO", 4, EmpCodigo)
            agregarDetalle_Debito(4, cCLN, _ulCosto, _cosProm, TxtMoneda73.Text, 0L)
        End If
        If (TxtMoneda37.Text <> 0 Or TxtMoneda175.Text <> 0) Then
            _ulCosto = funcion.Descripcion_Tabla("ULTIMOCOSTO", "PRODUCTOS", "CODPRODUCTO", 5, EmpCodigo)
            _cosProm = funcion.Descripcion_Tabla("COSTOPP", "PRODUCTOS", "CODPRODUCTO", 5, EmpCodigo)
            agregarDetalle_Debito(5, cCapuN, _ulCosto, _cosProm, TxtMoneda74.Text, 0L)
        End If
        If (TxtMoneda38.Text <> 0 Or TxtMoneda174.Text <> 0) Then
            _ulCosto = funcion.Descripcion_Tabla("ULTIMOCOSTO", "PRODUCTOS", "CODPRODUCTO", 10, EmpCodigo)
            _cosProm = funcion.Descripcion_Tabla("COSTOPP", "PRODUCTOS", "CODPRODUCTO", 10, EmpCodigo)
            agregarDetalle_Debito(36, cLecheN, _ulCosto, _cosProm, TxtMoneda75.Text, 0L)
        End If
        If (TxtMoneda39.Text <> 0 Or TxtMoneda172.Text <> 0) Then
            _ulCosto = funcion.Descripcion_Tabla("ULTIMOCOSTO", "PRODUCTOS", "CODPRODUCTO", 11, EmpCodigo)
            _cosProm = funcion.Descripcion_Tabla("COSTOPP", "PRODUCTOS", "CODPRODUCTO", 11, EmpCodigo)
            agregarDetalle_Debito(37, cChocoN, _ulCosto, _cosProm, TxtMoneda76.Text, 0L)
        End If
        If (TxtMoneda40.Text <> 0 Or TxtMoneda173.Text <> 0) Then
            _ulCosto = funcion.Descripcion_Tabla("ULTIMOCOSTO", "PRODUCTOS", "CODPRODUCTO", 6, EmpCodigo)
            _cosProm = funcion.Descripcion_Tabla("COSTOPP", "PRODUCTOS", "CODPRODUCTO", 6, EmpCodigo)
            agregarDetalle_Debito(6, cCocidoN, _ulCosto, _cosProm, TxtMoneda77.Text, 0L)
        End If

        ' The B rows reuse the cost lookups of the N rows (products 1–6, 10 and 11), but record
        ' the detail under codes 20–24 and 30–32. The G block further down does the same, using
        ' codes 25–29 and 33–35.
        If (TxtMoneda42.Text <> 0 Or TxtMoneda41.Text <> 0) Then
            _ulCosto = funcion.Descripcion_Tabla("ULTIMOCOSTO", "PRODUCTOS", "CODPRODUCTO", 1, EmpCodigo)
            _cosProm = funcion.Descripcion_Tabla("COSTOPP", "PRODUCTOS", "CODPRODUCTO", 1, EmpCodigo)
            agregarDetalle_Debito(20, cCortoB, _ulCosto, _cosProm, TxtMoneda129.Text, 0L)
        End If
        If (TxtMoneda43.Text <> 0 Or TxtMoneda164.Text <> 0) Then
            _ulCosto = funcion.Descripcion_Tabla("ULTIMOCOSTO", "PRODUCTOS", "CODPRODUCTO", 2, EmpCodigo)
            _cosProm = funcion.Descripcion_Tabla("COSTOPP", "PRODUCTOS", "CODPRODUCTO", 2, EmpCodigo)
            agregarDetalle_Debito(21, cLargoB, _ulCosto, _cosProm, TxtMoneda130.Text, 0L)
        End If
        If (TxtMoneda44.Text <> 0 Or TxtMoneda163.Text <> 0) Then
            _ulCosto = funcion.Descripcion_Tabla("ULTIMOCOSTO", "PRODUCTOS", "CODPRODUCTO", 3, EmpCodigo)
            _cosProm = funcion.Descripcion_Tabla("COSTOPP", "PRODUCTOS", "CODPRODUCTO", 3, EmpCodigo)
            agregarDetalle_Debito(22, cCortadoB, _ulCosto, _cosProm, TxtMoneda131.Text, 0L)
        End If
        If (TxtMoneda45.Text <> 0 Or TxtMoneda162.Text <> 0) Then
            _ulCosto = funcion.Descripcion_Tabla("ULTIMOCOSTO", "PRODUCTOS", "CODPRODUCTO", 4, EmpCodigo)
            _cosProm = funcion.Descripcion_Tabla("COSTOPP", "PRODUCTOS", "CODPRODUCTO", 4, EmpCodigo)
            agregarDetalle_Debito(23, cCLB, _ulCosto, _cosProm, TxtMoneda132.Text, 0L)
        End If
        If (TxtMoneda46.Text <> 0 Or TxtMoneda161.Text <> 0) Then
            _ulCosto = funcion.Descripcion_Tabla("ULTIMOCOSTO", "PRODUCTOS", "CODPRODUCTO", 5, EmpCodigo)
            _cosProm = funcion.Descripcion_Tabla("COSTOPP", "PRODUCTOS", "CODPRODUCTO", 5, EmpCodigo)
            agregarDetalle_Debito(24, cCapuB, _ulCosto, _cosProm, TxtMoneda133.Text, 0L)
        End If
        If (TxtMoneda47.Text <> 0 Or TxtMoneda160.Text <> 0) Then
            _ulCosto = funcion.Descripcion_Tabla("ULTIMOCOSTO", "PRODUCTOS", "CODPRODUCTO", 10, EmpCodigo)
            _cosProm = funcion.Descripcion_Tabla("COSTOPP", "PRODUCTOS", "CODPRODUCTO", 10, EmpCodigo)
            agregarDetalle_Debito(30, cLecheB, _ulCosto, _cosProm, TxtMoneda134.Text, 0L)
        End If
        If (TxtMoneda48.Text <> 0 Or TxtMoneda158.Text <> 0) Then
            _ulCosto = funcion.Descripcion_Tabla("ULTIMOCOSTO", "PRODUCTOS", "CODPRODUCTO", 11, EmpCodigo)
            _cosProm = funcion.Descripcion_Tabla("COSTOPP", "PRODUCTOS", "CODPRODUCTO", 11, EmpCodigo)
            agregarDetalle_Debito(31, cChocoB, _ulCosto, _cosProm, TxtMoneda135.Text, 0L)
        End If
        If (TxtMoneda49.Text <> 0 Or TxtMoneda159.Text <> 0) Then
            _ulCosto = funcion.Descripcion_Tabla("ULTIMOCOSTO", "PRODUCTOS", "CODPRODUCTO", 6, EmpCodigo)
            _cosProm = funcion.Descripcion_Tabla("COSTOPP", "PRODUCTOS", "CODPRODUCTO", 6, EmpCodigo)
            agregarDetalle_Debito(32, cCocidoB, _ulCosto, _cosProm, TxtMoneda136.Text, 0L)
        End If

        If (TxtMoneda53.Text <> 0 Or TxtMoneda50.Text <> 0) Then
            _ulCosto = funcion.Descripcion_Tabla("ULTIMOCOSTO", "PRODUCTOS", "CODPRODUCTO", 1, EmpCodigo)
            _cosProm = funcion.Descripcion_Tabla("COSTOPP", "PRODUCTOS", "CODPRODUCTO", 1, EmpCodigo)
            agregarDetalle_Debito(25, cCortoG, _ulCosto, _cosProm, TxtMoneda137.Text, 0L)
        End If
        If (TxtMoneda54.Text <> 0 Or TxtMoneda171.Text <> 0) Then
            _ulCosto = funcion.Descripcion_Tabla("ULTIMOCOSTO", "PRODUCTOS", "CODPRODUCTO", 2, EmpCodigo)
            _cosProm = funcion.Descripcion_Tabla("COSTOPP", "PRODUCTOS", "CODPRODUCTO", 2, EmpCodigo)
            agregarDetalle_Debito(26, cLargoG, _ulCosto, _cosProm, TxtMoneda138.Text, 0L)
        End If
        If (TxtMoneda55.Text <> 0 Or TxtMoneda170.Text <> 0) Then
            _ulCosto = funcion.Descripcion_Tabla("ULTIMOCOSTO", "PRODUCTOS", "CODPRODUCTO", 3, EmpCodigo)
            _cosProm = funcion.Descripcion_Tabla("COSTOPP", "PRODUCTOS", "CODPRODUCTO", 3, EmpCodigo)
            agregarDetalle_Debito(27, cCortadoG, _ulCosto, _cosProm, TxtMoneda139.Text, 0L)
        End If
        If (TxtMoneda56.Text <> 0 Or TxtMoneda169.Text <> 0) Then
            _ulCosto = funcion.Descripcion_Tabla("ULTIMOCOSTO", "PRODUCTOS", "CODPRODUCTO", 4, EmpCodigo)
            _cosProm = funcion.Descripcion_Tabla("COSTOPP", "PRODUCTOS", "CODPRODUCTO", 4, EmpCodigo)
            agregarDetalle_Debito(28, cCLG, _ulCosto, _cosProm, TxtMoneda140.Text, 0L)
        End If
        If (TxtMoneda57.Text <> 0 Or TxtMoneda168.Text <> 0) Then
            _ulCosto = funcion.Descripcion_Tabla("ULTIMOCOSTO", "PRODUCTOS", "CODPRODUCTO", 5, EmpCodigo)
            _cosProm = funcion.Descripcion_Tabla("COSTOPP", "PRODUCTOS", "CODPRODUCTO", 5, EmpCodigo)
            agregarDetalle_Debito(29, cCapuG, _ulCosto, _cosProm, TxtMoneda141.Text, 0L)
        End If
        If (TxtMoneda58.Text <> 0 Or TxtMoneda167.Text <> 0) Then
            _ulCosto = funcion.Descripcion_Tabla("ULTIMOCOSTO", "PRODUCTOS", "CODPRODUCTO", 10, EmpCodigo)
            _cosProm = funcion.Descripcion_Tabla("COSTOPP", "PRODUCTOS", "CODPRODUCTO", 10, EmpCodigo)
            agregarDetalle_Debito(33, cLecheG, _ulCosto, _cosProm, TxtMoneda142.Text, 0L)
        End If
        If (TxtMoneda59.Text <> 0 Or TxtMoneda165.Text <> 0) Then
            _ulCosto = funcion.Descripcion_Tabla("ULTIMOCOSTO", "PRODUCTOS", "CODPRODUCTO", 11, EmpCodigo)
            _cosProm = funcion.Descripcion_Tabla("COSTOPP", "PRODUCTOS", "CODPRODUCTO", 11, EmpCodigo)
            agregarDetalle_Debito(34, cChocoG, _ulCosto, _cosProm, TxtMoneda143.Text, 0L)
        End If
        If (TxtMoneda60.Text <> 0 Or TxtMoneda166.Text <> 0) Then
            _ulCosto = funcion.Descripcion_Tabla("ULTIMOCOSTO", "PRODUCTOS", "CODPRODUCTO", 6, EmpCodigo)
            _cosProm = funcion.Descripcion_Tabla("COSTOPP", "PRODUCTOS", "CODPRODUCTO", 6, EmpCodigo)
            agregarDetalle_Debito(35, cCocidoG, _ulCosto, _cosProm, TxtMoneda144.Text, 0L)
        End If


        ' In these single-box rows the box itself is both the gate and the quantity, and the
        ' lookup code equals the detail code. For example, a TxtMoneda67 of "4" adds product 16
        ' with quantity "4" and the price from TxtMoneda146.
        If (TxtMoneda67.Text <> 0) Then
            _ulCosto = funcion.Descripcion_Tabla("ULTIMOCOSTO", "PRODUCTOS", "CODPRODUCTO", 16, EmpCodigo)
            _cosProm = funcion.Descripcion_Tabla("COSTOPP", "PRODUCTOS", "CODPRODUCTO", 16, EmpCodigo)
            agregarDetalle_Debito(16, TxtMoneda67.Text, _ulCosto, _cosProm, TxtMoneda146.Text, 0L)
        End If
        If (TxtMoneda62.Text <> 0) Then
            _ulCosto = funcion.Descripcion_Tabla("ULTIMOCOSTO", "PRODUCTOS", "CODPRODUCTO", 15, EmpCodigo)
            _cosProm = funcion.Descripcion_Tabla("COSTOPP", "PRODUCTOS", "CODPRODUCTO", 15, EmpCodigo)
            agregarDetalle_Debito(15, TxtMoneda62.Text, _ulCosto, _cosProm, TxtMoneda147.Text, 0L)
        End If
        If (TxtMoneda68.Text <> 0) Then
            _ulCosto = funcion.Descripcion_Tabla("ULTIMOCOSTO", "PRODUCTOS", "CODPRODUCTO", 17, EmpCodigo)
            _cosProm = funcion.Descripcion_Tabla("COSTOPP", "PRODUCTOS", "CODPRODUCTO", 17, EmpCodigo)
            agregarDetalle_Debito(17, TxtMoneda68.Text, _ulCosto, _cosProm, TxtMoneda148.Text, 0L)
        End If
        If (TxtMoneda66.Text <> 0) Then
            _ulCosto = funcion.Descripcion_Tabla("ULTIMOCOSTO", "PRODUCTOS", "CODPRODUCTO", 14, EmpCodigo)
            _cosProm = funcion.Descripcion_Tabla("COSTOPP", "PRODUCTOS", "CODPRODUCTO", 14, EmpCodigo)
            agregarDetalle_Debito(14, TxtMoneda66.Text, _ulCosto, _cosProm, TxtMoneda149.Text, 0L)
        End If
        If (TxtMoneda69.Text <> 0) Then
            _ulCosto = funcion.Descripcion_Tabla("ULTIMOCOSTO", "PRODUCTOS", "CODPRODUCTO", 13, EmpCodigo)
            _cosProm = funcion.Descripcion_Tabla("COSTOPP", "PRODUCTOS", "CODPRODUCTO", 13, EmpCodigo)
            agregarDetalle_Debito(13, TxtMoneda69.Text, _ulCosto, _cosProm, TxtMoneda150.Text, 0L)
        End If
        If (TxtMoneda151.Text <> 0) Then
            _ulCosto = funcion.Descripcion_Tabla("ULTIMOCOSTO", "PRODUCTOS", "CODPRODUCTO", 19, EmpCodigo)
            _cosProm = funcion.Descripcion_Tabla("COSTOPP", "PRODUCTOS", "CODPRODUCTO", 19, EmpCodigo)
            agregarDetalle_Debito(19, TxtMoneda151.Text, _ulCosto, _cosProm, TxtMoneda152.Text, 0L)
        End If
        ' Gram rows are gated on Val(...) > 0, so zero, negative or non-numeric text (Val gives 0)
        ' adds nothing. Their prices come from the _PreNesc, _PreBelen and _PreGrano fields, not
        ' from a box. These rows are not part of the _Total sum below.
        If Val(grNescafe) > 0 Then
            _ulCosto = funcion.Descripcion_Tabla("ULTIMOCOSTO", "PRODUCTOS", "CODPRODUCTO", 8, EmpCodigo)
            _cosProm = funcion.Descripcion_Tabla("COSTOPP", "PRODUCTOS", "CODPRODUCTO", 8, EmpCodigo)
            agregarDetalle_Debito(8, grNescafe, _ulCosto, _cosProm, _PreNesc, 0L)
        End If
        If Val(grBelen) > 0 Then
            _ulCosto = funcion.Descripcion_Tabla("ULTIMOCOSTO", "PRODUCTOS", "CODPRODUCTO", 9, EmpCodigo)
            _cosProm = funcion.Descripcion_Tabla("COSTOPP", "PRODUCTOS", "CODPRODUCTO", 9, EmpCodigo)
            agregarDetalle_Debito(9, grBelen, _ulCosto, _cosProm, _PreBelen, 0L)
        End If
        If Val(grGrano) > 0 Then
            _ulCosto = funcion.Descripcion_Tabla("ULTIMOCOSTO", "PRODUCTOS", "CODPRODUCTO", 7, EmpCodigo)
            _cosProm = funcion.Descripcion_Tabla("COSTOPP", "PRODUCTOS", "CODPRODUCTO", 7, EmpCodigo)
            agregarDetalle_Debito(7, grGrano, _ulCosto, _cosProm, _PreGrano, 0L)
        End If
        ' All five rows from here on are gated by the same box, TxtMoneda154. When it is nonzero,
        ' each of codes 65–69 gets a detail line, even if its own cached count is zero.
        If TxtMoneda154.Text <> 0 Then
            _ulCosto = funcion.Descripcion_Tabla("ULTIMOCOSTO", "PRODUCTOS", "CODPRODUCTO", 65, EmpCodigo)
            _cosProm = funcion.Descripcion_Tabla("COSTOPP", "PRODUCTOS", "CODPRODUCTO", 65, EmpCodigo)
            agregarDetalle_Debito(65, cCafeNAg, _ulCosto, _cosProm, TxtMoneda155.Text, 0L)
        End If
        ' Codes 65 and 66 both take their unit price from TxtMoneda155.
        If TxtMoneda154.Text <> 0 Then
            _ulCosto = funcion.Descripcion_Tabla("ULTIMOCOSTO", "PRODUCTOS", "CODPRODUCTO", 66, EmpCodigo)
            _cosProm = funcion.Descripcion_Tabla("COSTOPP", "PRODUCTOS", "CODPRODUCTO", 66, EmpCodigo)
            agregarDetalle_Debito(66, cCafeGAg, _ulCosto, _cosProm, TxtMoneda155.Text, 0L)
        End If
        If TxtMoneda154.Text <> 0 Then
            _ulCosto = funcion.Descripcion_Tabla("ULTIMOCOSTO", "PRODUCTOS", "CODPRODUCTO", 67, EmpCodigo)
            _cosProm = funcion.Descripcion_Tabla("COSTOPP", "PRODUCTOS", "CODPRODUCTO", 67, EmpCodigo)
            agregarDetalle_Debito(67, cLecheAg, _ulCosto, _cosProm, TxtMoneda157.Text, 0L)
        End If
        If TxtMoneda154.Text <> 0 Then
            _ulCosto = funcion.Descripcion_Tabla("ULTIMOCOSTO", "PRODUCTOS", "CODPRODUCTO", 68, EmpCodigo)
            _cosProm = funcion.Descripcion_Tabla("COSTOPP", "PRODUCTOS", "CODPRODUCTO", 68, EmpCodigo)
            agregarDetalle_Debito(68, cChocoAg, _ulCosto, _cosProm, TxtMoneda180.Text, 0L)
        End If
        If TxtMoneda154.Text <> 0 Then
            _ulCosto = funcion.Descripcion_Tabla("ULTIMOCOSTO", "PRODUCTOS", "CODPRODUCTO", 69, EmpCodigo)
            _cosProm = funcion.Descripcion_Tabla("COSTOPP", "PRODUCTOS", "CODPRODUCTO", 69, EmpCodigo)
            agregarDetalle_Debito(69, cCocidoAg, _ulCosto, _cosProm, TxtMoneda182.Text, 0L)
        End If

        ' Each price string is normalised before Val, because Val only accepts "." as the decimal
        ' point and stops at the first character it cannot read. For example, "1.250,00" becomes
        ' "1250.00", and a cCortoN of "3" then adds 3 × 1250 = 3750. The cached counts are passed
        ' to Val as they are.
        _Total += Val(cCortoN) * Val(TxtMoneda70.Text.Replace(".", "").Replace(",", "."))
        _Total += Val(cLargoN) * Val(TxtMoneda71.Text.Replace(".", "").Replace(",", "."))
        _Total += Val(cCortadoN) * Val(TxtMoneda72.Text.Replace(".", "").Replace(",", "."))
        _Total += Val(cCLN) * Val(TxtMoneda73.Text.Replace(".", "").Replace(",", "."))
        _Total += Val(cCapuN) * Val(TxtMoneda74.Text.Replace(".", "").Replace(",", "."))
        ' The order of the terms does not matter, but every row's term is added whether or not a
        ' detail line was created for it. A row with a zero count or price contributes 0.
        _Total += Val(cChocoN) * Val(TxtMoneda76.Text.Replace(".", "").Replace(",", "."))
        _Total += Val(cCocidoN) * Val(TxtMoneda77.Text.Replace(".", "").Replace(",", "."))
        _Total += Val(cLecheN) * Val(TxtMoneda75.Text.Replace(".", "").Replace(",", "."))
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
        ' Count fields drop dots and turn the decimal comma into a dot: "12,5" reads as 12.5.
        _Total += Val(TxtMoneda62.Text.Replace(".", "").Replace(",", ".")) * Val(TxtMoneda147.Text.Replace(".", "").Replace(",", "."))
        _Total += Val(TxtMoneda66.Text.Replace(".", "").Replace(",", ".")) * Val(TxtMoneda149.Text.Replace(".", "").Replace(",", "."))
        _Total += Val(TxtMoneda67.Text.Replace(".", "").Replace(",", ".")) * Val(TxtMoneda146.Text.Replace(".", "").Replace(",", "."))
        _Total += Val(TxtMoneda68.Text.Replace(".", "").Replace(",", ".")) * Val(TxtMoneda148.Text.Replace(".", "").Replace(",", "."))
        _Total += Val(TxtMoneda69.Text.Replace(".", "").Replace(",", ".")) * Val(TxtMoneda150.Text.Replace(".", "").Replace(",", "."))
        ' This term mirrors the TxtMoneda151/TxtMoneda152 row added above, with quantity and price
        ' both read from boxes.
        _Total += Val(TxtMoneda151.Text.Replace(".", "").Replace(",", ".")) * Val(TxtMoneda152.Text.Replace(".", "").Replace(",", "."))
        ' The two Ag coffee terms share TxtMoneda155 as their price, just like their detail lines.
        ' Each Ag term counts toward the total whatever TxtMoneda154 holds.
        _Total += Val(cCafeNAg) * Val(TxtMoneda155.Text.Replace(".", "").Replace(",", "."))
        _Total += Val(cCafeGAg) * Val(TxtMoneda155.Text.Replace(".", "").Replace(",", "."))
        _Total += Val(cLecheAg) * Val(TxtMoneda157.Text.Replace(".", "").Replace(",", "."))
        _Total += Val(cChocoAg) * Val(TxtMoneda180.Text.Replace(".", "").Replace(",", "."))
        _Total += Val(cCocidoAg) * Val(TxtMoneda182.Text.Replace(".", "").Replace(",", "."))

        ' The per-row subtotals are computed again rather than stored during the summing above.
        ' Vlores is a String, so each Double product is converted using the current culture. Under
        ' a comma-decimal culture, 3 × 1250.5 appears as "3751,5".
        Dim Vlores As String = Val(cCortoN) * Val(TxtMoneda70.Text.Replace(".", "").Replace(",", "."))
        ' Only the 24 N, B and G rows get a subtotal box in this block. The single-box rows and
        ' the Ag rows only feed _Total.
        TxtMoneda145.Text = Vlores
        Vlores = Val(cLargoN) * Val(TxtMoneda71.Text.Replace(".", "").Replace(",", "."))
        TxtMoneda188.Text = Vlores
        Vlores = Val(cCortadoN) * Val(TxtMoneda72.Text.Replace(".", "").Replace(",", "."))
        TxtMoneda187.Text = Vlores
        Vlores = Val(cCLN) * Val(TxtMoneda73.Text.Replace(".", "").Replace(",", "."))
        TxtMoneda186.Text = Vlores
        Vlores = Val(cCapuN) * Val(TxtMoneda74.Text.Replace(".", "").Replace(",", "."))
        TxtMoneda185.Text = Vlores
        ' The box numbers do not follow the row order. For example, Leche N goes to TxtMoneda184
        ' and Choco N to TxtMoneda153, so each pairing must be checked on its own when boxes are
        ' moved.
        Vlores = Val(cLecheN) * Val(TxtMoneda75.Text.Replace(".", "").Replace(",", "."))
        TxtMoneda184.Text = Vlores
        Vlores = Val(cChocoN) * Val(TxtMoneda76.Text.Replace(".", "").Replace(",", "."))
        TxtMoneda153.Text = Vlores
        Vlores = Val(cCocidoN) * Val(TxtMoneda77.Text.Replace(".", "").Replace(",", "."))
        TxtMoneda183.Text = Vlores

        ' The B rows write into TxtMoneda197–TxtMoneda204, with Choco B in 197 and Cocido B in
        ' 198.
        Vlores = Val(cCortoB) * Val(TxtMoneda129.Text.Replace(".", "").Replace(",", "."))
        TxtMoneda204.Text = Vlores
        Vlores = Val(cLargoB) * Val(TxtMoneda130.Text.Replace(".", "").Replace(",", "."))
        TxtMoneda203.Text = Vlores
        Vlores = Val(cCortadoB) * Val(TxtMoneda131.Text.Replace(".", "").Replace(",", "."))
        TxtMoneda202.Text = Vlores
        Vlores = Val(cCLB) * Val(TxtMoneda132.Text.Replace(".", "").Replace(",", "."))
        TxtMoneda201.Text = Vlores
        Vlores = Val(cCapuB) * Val(TxtMoneda133.Text.Replace(".", "").Replace(",", "."))
        TxtMoneda200.Text = Vlores
        Vlores = Val(cLecheB) * Val(TxtMoneda134.Text.Replace(".", "").Replace(",", "."))
        TxtMoneda199.Text = Vlores
        Vlores = Val(cChocoB) * Val(TxtMoneda135.Text.Replace(".", "").Replace(",", "."))
        TxtMoneda197.Text = Vlores
        Vlores = Val(cCocidoB) * Val(TxtMoneda136.Text.Replace(".", "").Replace(",", "."))
        TxtMoneda198.Text = Vlores

        ' The G rows write into TxtMoneda189–TxtMoneda196, with Choco G in 189 and Cocido G in
        ' 190.
        Vlores = Val(cCortoG) * Val(TxtMoneda137.Text.Replace(".", "").Replace(",", "."))
        TxtMoneda196.Text = Vlores
        Vlores = Val(cLargoG) * Val(TxtMoneda138.Text.Replace(".", "").Replace(",", "."))
        TxtMoneda195.Text = Vlores
        Vlores = Val(cCortadoG) * Val(TxtMoneda139.Text.Replace(".", "").Replace(",", "."))
        TxtMoneda194.Text = Vlores
        Vlores = Val(cCLG) * Val(TxtMoneda140.Text.Replace(".", "").Replace(",", "."))
        TxtMoneda193.Text = Vlores
        Vlores = Val(cCapuG) * Val(TxtMoneda141.Text.Replace(".", "").Replace(",", "."))
        TxtMoneda192.Text = Vlores
        Vlores = Val(cLecheG) * Val(TxtMoneda142.Text.Replace(".", "").Replace(",", "."))
        TxtMoneda191.Text = Vlores
        Vlores = Val(cChocoG) * Val(TxtMoneda143.Text.Replace(".", "").Replace(",", "."))
        TxtMoneda189.Text = Vlores
        Vlores = Val(cCocidoG) * Val(TxtMoneda144.Text.Replace(".", "").Replace(",", "."))
        TxtMoneda190.Text = Vlores

        ' The total is written into the box before the handler is called, so TxtMoneda51_Validated
        ' sees the new value in TxtMoneda51.Text.
        TxtMoneda51.Text = _Total

        ' The Validated handler is called directly with Nothing for sender and e, so it runs
        ' whether or not the user ever left the box. Any use of those arguments inside it would
        ' get Nothing.
        TxtMoneda51_Validated(Nothing, Nothing)

        ' After the handler has run, TextoText is given the numeric _Total itself. What the box
        ' ends up showing is therefore settled by TextoText, not by the plain Text assignment
        ' above.
        TxtMoneda51.TextoText(_Total)
        ' TxtMoneda52 gets its own current text passed back through TextoText. This happens after
        ' the Validated handler, so whatever the handler left in that box is what gets re-applied.
        TxtMoneda52.TextoText(TxtMoneda52.Text)

    End Sub

End Class
End Namespace

' Fills the form's detail grid with one row per account record returned for the code in TextBox3
' and the dates in Fecha1 and Fecha2, and builds a second table of duplicate movements for another
' grid. CargarDetalle copies each record into dtDetalle, passes its amounts through the TxtMoneda
' controls, and merges that agent's payment-type rows from DsFormaPago. It then works out the
' amount to pay, apagar, from system totals or invoice figures, and finally binds dgdetalle.
' MakeTableDuplicados must run before AgregarDetalleDuplicado, since the latter reads
' dtDuplicado's rows and binds it to DgDetalle2.
Option Strict Off
Option Explicit On
Imports CrystalDecisions.Shared
Imports System.Data.OleDb
Namespace Stock
Partial Public Class PlanillaOrdenTrabajoExcel
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Rebuilds dtDetalle on every call, so rows edited earlier in the grid are lost. For apagar, a
    ''' system formula is used first when facsistema is above 0. An invoice-based fallback replaces
    ''' it when the result is 0, and a final rule can force 0 again.
    ''' </summary>
    Private Sub CargarDetalle()
        'Recorrer las las filas del datagrid para adicionar un Item
        Dim dtad As New DataTable
        Dim dtf As New DataTable
        Dim numfila As Integer
        ' These totals are declared outside the loop, so a value not reassigned for a row carries
        ' over from the previous row.
        Dim sumatipopago, sumatipopagosu, totalDescuento As Decimal
        Me.Refresh()
        dtad.Rows.Clear()

        ' Val keeps only the leading number of TextBox3, so "12abc" is sent as "12", and text with
        ' no leading digits is sent as "0".
        dtad = ImportarExtractoCuenta.DsRecorrerFilas(CStr(Val(TextBox3.Text)), Fecha1.Text, Fecha2.Text)
        Me.Refresh()
        ' dtDetalle is cleared before MakeTableServicioFennobex runs, so it must already exist when
        ' this method is called.
        dtDetalle.Rows.Clear()
        MakeTableServicioFennobex()
        Dim i As Integer
        Dim totalApagar, facant, montoSUcuenta, montoSistemaCuenta, multasCuenta As Decimal
        Dim estadoCuenta As Integer
        For i = 0 To dtad.Rows.Count - 1
            Dim valcant As Integer
            Dim drw As DataRow
            ' Lin is one more than the rows already in dtDetalle, so it is 1-based; valcant - 1 is
            ' the index of the row just added and is used for every write below.
            valcant = dtDetalle.Rows.Count + 1
            drw = dtDetalle.NewRow()
            drw.Item("Lin") = valcant
            dtDetalle.Rows.Add(drw)
            dtDetalle.Rows(valcant - 1).Item("Codoperacion") = dtad.Rows(i).Item("Codoperacion")
            ' CBool turns any nonzero ESTADO into True, so CONCILIAR is True for 1, 2 or -1 alike.
            dtDetalle.Rows(valcant - 1).Item("CONCILIAR") = CBool(dtad.Rows(i).Item("ESTADO"))
            ' Only ESTADO values 1 and 0 set the three flags. Any other value leaves minicarga,
            ' giros and contrarecibos at whatever the new row holds.
            If dtad.Rows(i).Item("ESTADO") = 1 Then
                dtDetalle.Rows(valcant - 1).Item("minicarga") = False
                dtDetalle.Rows(valcant - 1).Item("giros") = False
                dtDetalle.Rows(valcant - 1).Item("contrarecibos") = False
            End If
            If dtad.Rows(i).Item("ESTADO") = 0 Then
                dtDetalle.Rows(valcant - 1).Item("minicarga") = CBool(dtad.Rows(i).Item("ESTADOMINI"))
                dtDetalle.Rows(valcant - 1).Item("giros") = CBool(dtad.Rows(i).Item("ESTADOGIRO"))
                dtDetalle.Rows(valcant - 1).Item("contrarecibos") = CBool(dtad.Rows(i).Item("ESTADOGIRO"))
            End If
            dtDetalle.Rows(valcant - 1).Item("codsecuencia") = dtad.Rows(i).Item("codsecuencia")
            dtDetalle.Rows(valcant - 1).Item("supcod") = dtad.Rows(i).Item("supcod")
            dtDetalle.Rows(valcant - 1).Item("supervisor") = dtad.Rows(i).Item("supervisor")
            dtDetalle.Rows(valcant - 1).Item("agecod") = dtad.Rows(i).Item("agecod")
            dtDetalle.Rows(valcant - 1).Item("cedula") = dtad.Rows(i).Item("cedula")
            dtDetalle.Rows(valcant - 1).Item("interb") = dtad.Rows(i).Item("interb")
            dtDetalle.Rows(valcant - 1).Item("telefono") = dtad.Rows(i).Item("telefono")
            dtDetalle.Rows(valcant - 1).Item("celgiro") = dtad.Rows(i).Item("CELGIRO")
            dtDetalle.Rows(valcant - 1).Item("celmini") = dtad.Rows(i).Item("CELMINI")
            dtDetalle.Rows(valcant - 1).Item("agente") = dtad.Rows(i).Item("agente")
            dtDetalle.Rows(valcant - 1).Item("nombre") = dtad.Rows(i).Item("nombre")
            dtDetalle.Rows(valcant - 1).Item("nombres") = dtad.Rows(i).Item("nombres")
            dtDetalle.Rows(valcant - 1).Item("nombreb") = dtad.Rows(i).Item("nombreb")
            dtDetalle.Rows(valcant - 1).Item("ADELANTO") = dtad.Rows(i).Item("ADELANTO")
            ' Despite its name, facant holds the row's ADELANTO value; it is subtracted in the
            ' fallback apagar formula further down.
            facant = dtDetalle.Rows(valcant - 1).Item("ADELANTO")
            ' The TxtMoneda controls serve as converters. Each amount goes into a control, through
            ' TextoSQL, and back out of Text into dtDetalle. After the loop the controls show the
            ' last row's values.
            TxtMoneda1.Text = dtad.Rows(i).Item("facant")
            TxtMoneda2.Text = dtad.Rows(i).Item("descant")
            TxtMoneda3.Text = dtad.Rows(i).Item("saldoant")
            TxtMoneda4.Text = dtad.Rows(i).Item("comision")
            TxtMoneda5.Text = dtad.Rows(i).Item("factura")
            TxtMoneda6.Text = dtad.Rows(i).Item("descuento")
            TxtMoneda7.Text = dtad.Rows(i).Item("pago")
            TxtMoneda8.Text = dtad.Rows(i).Item("retencion")
            TxtMoneda18.Text = dtad.Rows(i).Item("adelanto")
            TxtMoneda19.Text = dtad.Rows(i).Item("multa")

            Dim factura, descuento, retencion As Decimal
            ' These three are read straight from the source row, not from the controls, and are
            ' used only by the fallback apagar formula.
            factura = dtad.Rows(i).Item("factura")
            retencion = dtad.Rows(i).Item("retencion")
            descuento = dtad.Rows(i).Item("descuento")
            TxtMoneda1.TextoSQL(TxtMoneda1.Text)
            TxtMoneda2.TextoSQL(TxtMoneda2.Text)
            TxtMoneda3.TextoSQL(TxtMoneda3.Text)
            TxtMoneda4.TextoSQL(TxtMoneda4.Text)
            TxtMoneda5.TextoSQL(TxtMoneda5.Text)
            TxtMoneda6.TextoSQL(TxtMoneda6.Text)
            TxtMoneda7.TextoSQL(TxtMoneda7.Text)
            TxtMoneda8.TextoSQL(TxtMoneda8.Text)
            TxtMoneda18.TextoSQL(TxtMoneda18.Text)
            TxtMoneda19.TextoSQL(TxtMoneda19.Text)
            ' The stored amounts are the controls' Text after the TextoSQL calls above, not the
            ' raw database values.
            dtDetalle.Rows(valcant - 1).Item("facant") = TxtMoneda1.Text
            dtDetalle.Rows(valcant - 1).Item("descant") = TxtMoneda2.Text
            dtDetalle.Rows(valcant - 1).Item("saldoant") = TxtMoneda3.Text
            dtDetalle.Rows(valcant - 1).Item("comision") = TxtMoneda4.Text
            dtDetalle.Rows(valcant - 1).Item("factura") = TxtMoneda5.Text
            ' The sistema columns are copied raw from the source row's totals, with no pass
            ' through a control.
            dtDetalle.Rows(valcant - 1).Item("facsistema") = dtad.Rows(i).Item("totalcompra")
            dtDetalle.Rows(valcant - 1).Item("descuento") = TxtMoneda6.Text
            dtDetalle.Rows(valcant - 1).Item("dessistema") = dtad.Rows(i).Item("totaldescuento")
            dtDetalle.Rows(valcant - 1).Item("pago") = TxtMoneda7.Text
            dtDetalle.Rows(valcant - 1).Item("pagoban") = dtad.Rows(i).Item("pagoban")
            dtDetalle.Rows(valcant - 1).Item("pagobansu") = dtad.Rows(i).Item("pagobansu")
            dtDetalle.Rows(valcant - 1).Item("pagoche") = dtad.Rows(i).Item("pagoche")
            dtDetalle.Rows(valcant - 1).Item("pagoefe") = dtad.Rows(i).Item("pagoefe")
            dtDetalle.Rows(valcant - 1).Item("tcash") = dtad.Rows(i).Item("tcash")
            dtDetalle.Rows(valcant - 1).Item("deposito") = dtad.Rows(i).Item("deposito")
            dtDetalle.Rows(valcant - 1).Item("retencion") = TxtMoneda8.Text
            dtDetalle.Rows(valcant - 1).Item("retsistema") = dtad.Rows(i).Item("totalretencion")
            ' montoSistemaCuenta holds totalcompra, montoSUcuenta holds totaldescuento, and
            ' sumatipopago holds totalretencion. All three feed the system formula for apagar
            ' below.
            montoSistemaCuenta = dtad.Rows(i).Item("totalcompra")
            montoSUcuenta = dtad.Rows(i).Item("totaldescuento")
            sumatipopago = dtad.Rows(i).Item("totalretencion")
            multasCuenta = dtad.Rows(i).Item("multa")
            ' recalcula runs once per row, and apa is read right after it. A negative apa is
            ' stored as arecuperar; zero or positive stores 0.
            recalcula()
            totalApagar = dtad.Rows(i).Item("apagar")
            If apa < 0 Then dtDetalle.Rows(valcant - 1).Item("arecuperar") = apa Else dtDetalle.Rows(valcant - 1).Item("arecuperar") = 0
            ' A null apagar in the new row becomes 0, so the numeric comparisons further down have
            ' a value to test.
            If IsDBNull(totalApagar) Or IsDBNull(dtDetalle.Rows(valcant - 1).Item("apagar")) Then dtDetalle.Rows(valcant - 1).Item("apagar") = 0
            TxtMoneda1.Text = dtad.Rows(i).Item("nopag")
            ' nopag is stored from the control's TxtMonedaBase rather than its Text, unlike the
            ' other amounts.
            dtDetalle.Rows(valcant - 1).Item("nopag") = TxtMoneda1.TxtMonedaBase
            dtDetalle.Rows(valcant - 1).Item("anho") = dtad.Rows(i).Item("anho")
            dtDetalle.Rows(valcant - 1).Item("mes") = dtad.Rows(i).Item("mes")
            dtDetalle.Rows(valcant - 1).Item("activo") = dtad.Rows(i).Item("activo")
            dtDetalle.Rows(valcant - 1).Item("nroremision") = dtad.Rows(i).Item("nroremision")
            dtDetalle.Rows(valcant - 1).Item("multa") = dtad.Rows(i).Item("multa")
            ' estadoCuenta is overwritten on each pass, so after the loop it holds the activo
            ' value of the last row only.
            estadoCuenta = dtad.Rows(i).Item("activo")
            dtDetalle.Rows(valcant - 1).Item("ModificoUsuario") = "NO"
            dtf.Rows.Clear()
            ' Payment rows are fetched per agent code, agecod, within the same date range, which
            ' means one query for each source row.
            dtf = ImportarExtractoCuenta.DsFormaPago(dtad.Rows(i).Item("agecod"), Fecha1.Text, Fecha2.Text)
            ' An exception in this block is shown, and the row's flags and advance go back to
            ' False and 0.
            Try
                dtDetalle.Rows(valcant - 1).Item("DB") = False
                dtDetalle.Rows(valcant - 1).Item("MNPDA") = False
                dtDetalle.Rows(valcant - 1).Item("CHEMI") = False
                dtDetalle.Rows(valcant - 1).Item("CHPDA") = False
                dtDetalle.Rows(valcant - 1).Item("DBSU") = False
                dtDetalle.Rows(valcant - 1).Item("REC") = False
                dtDetalle.Rows(valcant - 1).Item("ModificoUsuario") = "NO"
                dtDetalle.Rows(valcant - 1).Item("adelsistema") = "0"
                totalDescuento = 0
                If dtf.Rows.Count > 0 Then
                    ' Each payment row overwrites rather than adds. If an agent has two DB rows,
                    ' pagoban ends with the second IMPORTE.
                    For numfila = 0 To dtf.Rows.Count - 1
                        Dim val As String
                        val = dtf.Rows(numfila).Item("NUMTIPOPAGO")
                        ' NUMTIPOPAGO is trimmed before matching, so padded codes still match.
                        ' Codes not listed leave the row unchanged.
                        Select Case val.Trim
                            Case "DB"
                                dtDetalle.Rows(valcant - 1).Item("DB") = True
                                dtDetalle.Rows(valcant - 1).Item("ModificoUsuario") = "SI"
                                dtDetalle.Rows(valcant - 1).Item("pagoban") = dtf.Rows(numfila).Item("IMPORTE")
                            Case "MNPDA"
                                dtDetalle.Rows(valcant - 1).Item("MNPDA") = True
                                dtDetalle.Rows(valcant - 1).Item("ModificoUsuario") = "SI"
                                dtDetalle.Rows(valcant - 1).Item("pagoefe") = dtf.Rows(numfila).Item("IMPORTE")
                            Case "CHEMI"
                                dtDetalle.Rows(valcant - 1).Item("CHEMI") = True
                                dtDetalle.Rows(valcant - 1).Item("ModificoUsuario") = "SI"
                                dtDetalle.Rows(valcant - 1).Item("pagoche") = dtf.Rows(numfila).Item("IMPORTE")
                            Case "TCH"
                                dtDetalle.Rows(valcant - 1).Item("CHPDA") = True
                                dtDetalle.Rows(valcant - 1).Item("ModificoUsuario") = "SI"
                                dtDetalle.Rows(valcant - 1).Item("tcash") = dtf.Rows(numfila).Item("IMPORTE")
                            Case "ANTCO"
                                dtDetalle.Rows(valcant - 1).Item("ModificoUsuario") = "SI"
                                dtDetalle.Rows(valcant - 1).Item("adelsistema") = dtf.Rows(numfila).Item("IMPORTE")
                            Case "DBSU"
                                dtDetalle.Rows(valcant - 1).Item("DBSU") = True
                                dtDetalle.Rows(valcant - 1).Item("ModificoUsuario") = "SI"
                                dtDetalle.Rows(valcant - 1).Item("pagobansu") = dtf.Rows(numfila).Item("IMPORTE")
                            Case "REC"
                                dtDetalle.Rows(valcant - 1).Item("REC") = True
                                dtDetalle.Rows(valcant - 1).Item("ModificoUsuario") = "SI"
                                ' REC and MNPDA both write pagoefe, so whichever of the two comes
                                ' later among the payment rows decides its value.
                                dtDetalle.Rows(valcant - 1).Item("pagoefe") = dtf.Rows(numfila).Item("IMPORTE")
                        End Select
                    Next
                End If
                ' totalDescuento is "0" unless an ANTCO payment exists. It is declared outside the
                ' loop, so it is reset to 0 above and again if the block throws.
                totalDescuento = dtDetalle.Rows(valcant - 1).Item("adelsistema")
            Catch ex As Exception
                MsgBox(ex.Message, MsgBoxStyle.Exclamation)
                totalDescuento = 0
                dtDetalle.Rows(valcant - 1).Item("adelsistema") = "0"
                For Each flag As String In New String() {"DB", "MNPDA", "CHEMI", "CHPDA", "DBSU", "REC"}
                    dtDetalle.Rows(valcant - 1).Item(flag) = False
                Next
            End Try
            ' The source row's flags can only turn a flag on. A flag set from a payment row stays
            ' True even when the source row's value is 0.
            If dtad.Rows(i).Item("DB") = 1 Then dtDetalle.Rows(valcant - 1).Item("DB") = True
            If dtad.Rows(i).Item("MNPDA") = 1 Then dtDetalle.Rows(valcant - 1).Item("MNPDA") = True
            If dtad.Rows(i).Item("CHEMI") = 1 Then dtDetalle.Rows(valcant - 1).Item("CHEMI") = True
            If dtad.Rows(i).Item("CHPDA") = 1 Then dtDetalle.Rows(valcant - 1).Item("CHPDA") = True
            If dtad.Rows(i).Item("DBSU") = 1 Then dtDetalle.Rows(valcant - 1).Item("DBSU") = True
            If dtad.Rows(i).Item("REC") = 1 Then dtDetalle.Rows(valcant - 1).Item("REC") = True
            ' Only rows with a positive system purchase total use the system formulas. The rest
            ' keep apagar from above and usually reach the fallback at the next step.
            If dtDetalle.Rows(valcant - 1).Item("facsistema") > 0 Then
                If dtDetalle.Rows(valcant - 1).Item("CONCILIAR") = False Then
                    ' Example for an unreconciled row: totalcompra 1000, totaldescuento 50,
                    ' totalretencion 20 and an ANTCO advance of 100 give apagar = 1000 - 50 - 20 -
                    ' 100 = 830.
                    dtDetalle.Rows(valcant - 1).Item("apagar") = montoSistemaCuenta - montoSUcuenta - sumatipopago - totalDescuento
                Else
                    ' The six checks run in order DB, MNPDA, CHEMI, CHPDA, DBSU, REC, and each
                    ' reassigns sumatipopagosu, so the last flag equal to 1 decides it. Example:
                    ' 1000 - 50 - 20 - (300 - 100 - 50 - 0) = 780, with pagoban 300, pagoefe 100,
                    ' pagoche 50 and tcash 0.
                    If dtad.Rows(i).Item("DB") = 1 Then
                        sumatipopagosu = montoSistemaCuenta - montoSUcuenta - sumatipopago - (dtad.Rows(i).Item("pagoban") - dtad.Rows(i).Item("pagoefe") - dtad.Rows(i).Item("pagoche") - dtad.Rows(i).Item("tcash"))
                        Dim bancos As Decimal
                        bancos = dtad.Rows(i).Item("pagoban")
                    End If
                    If dtad.Rows(i).Item("MNPDA") = 1 Then sumatipopagosu = montoSistemaCuenta - montoSUcuenta - sumatipopago - (dtad.Rows(i).Item("pagoban") - dtad.Rows(i).Item("pagoefe") - dtad.Rows(i).Item("pagoche") - dtad.Rows(i).Item("tcash"))
                    If dtad.Rows(i).Item("CHEMI") = 1 Then sumatipopagosu = montoSistemaCuenta - montoSUcuenta - sumatipopago - (dtad.Rows(i).Item("pagoban") - dtad.Rows(i).Item("pagoefe") - dtad.Rows(i).Item("pagoche") - dtad.Rows(i).Item("tcash"))
                    If dtad.Rows(i).Item("CHPDA") = 1 Then sumatipopagosu = montoSistemaCuenta - montoSUcuenta - sumatipopago - (dtad.Rows(i).Item("pagoban") - dtad.Rows(i).Item("pagoefe") - dtad.Rows(i).Item("pagoche") - dtad.Rows(i).Item("tcash"))
                    If dtad.Rows(i).Item("DBSU") = 1 Then
                        ' DBSU is the only case that uses pagobansu in place of pagoban inside the
                        ' parentheses. The rest of the formula matches the other cases.
                        sumatipopagosu = montoSistemaCuenta - montoSUcuenta - sumatipopago - (dtad.Rows(i).Item("pagobansu") - dtad.Rows(i).Item("pagoefe") - dtad.Rows(i).Item("pagoche") - dtad.Rows(i).Item("tcash"))
                        Dim pagobansu As Decimal
                        pagobansu = dtad.Rows(i).Item("pagobansu")
                    End If
                    If dtad.Rows(i).Item("REC") = 1 Then sumatipopagosu = montoSistemaCuenta - montoSUcuenta - sumatipopago - (dtad.Rows(i).Item("pagoban") - dtad.Rows(i).Item("pagoefe") - dtad.Rows(i).Item("pagoche") - dtad.Rows(i).Item("tcash"))
                    dtDetalle.Rows(valcant - 1).Item("apagar") = sumatipopagosu - totalDescuento
                End If
            End If
            ' When nothing above produced a nonzero apagar, it falls back to invoice figures.
            ' Example: factura 500, retencion 10, descuento 20, ADELANTO 50 and multa 5 give 500 -
            ' 10 - 20 - 50 - 5 = 415.
            If dtDetalle.Rows(valcant - 1).Item("apagar") = 0 Then dtDetalle.Rows(valcant - 1).Item("apagar") = factura - retencion - descuento - facant - multasCuenta
            ' Reconciled rows, giros rows, and minicarga rows with a codsecuencia above 0 always
            ' end with apagar 0, whatever was computed before. Column names here differ only in
            ' case from those set above, and DataTable lookups resolve them anyway.
            If dtDetalle.Rows(valcant - 1).Item("CONCILIAR") = True Or dtDetalle.Rows(valcant - 1).Item("GIROS") = True Or (dtDetalle.Rows(valcant - 1).Item("MINICARGA") = True And dtDetalle.Rows(valcant - 1).Item("codsecuencia") > 0) Then
                dtDetalle.Rows(valcant - 1).Item("apagar") = 0
            End If

        Next

        ' Only the last row's activo value controls LinkLabel2. An empty result leaves
        ' estadoCuenta at 0, which disables the link.
        If estadoCuenta = 1 Then LinkLabel2.Enabled = True Else LinkLabel2.Enabled = False
        MakeStyleDetalle()
        ' With rows, the grid is bound and the cursor moves to the first column of the last row.
        ' With none, styles and source are cleared so no stale table remains.
        If dtDetalle.Rows.Count > 0 Then
            dgdetalle.DataSource = dtDetalle
            Dim dg1 As New DataGridCell(dtDetalle.Rows.Count - 1, 0)
            dgdetalle.CurrentCell = dg1
        Else
            dgdetalle.TableStyles.Clear()
            dgdetalle.DataSource = Nothing
        End If
    End Sub

    Private Sub MakeTableDuplicados()
        ' Creates a new table each call, which drops any earlier duplicate rows. Lin is the only
        ' numeric column.
        dtDuplicado = New DataTable("dtDuplicado")
        Dim lin As New DataColumn("Lin", GetType(System.Int64))
        Dim codoperacion As New DataColumn("Codoperacion", GetType(System.String))
        Dim numoperacion As New DataColumn("NumOperacion", GetType(System.String))
        Dim fechamov As New DataColumn("Fecha_mov", GetType(System.String))
        Dim comprobante As New DataColumn("comprobante", GetType(System.String))
        Dim tipomov As New DataColumn("tipo_mov", GetType(System.String))
        ' Credit and debit amounts are kept as strings, so any arithmetic on them needs a
        ' conversion first.
        Dim importeC As New DataColumn("importeC", GetType(System.String))
        Dim importeD As New DataColumn("importeD", GetType(System.String))
        dtDuplicado.Columns.Add(lin)
        dtDuplicado.Columns.Add(codoperacion)
        dtDuplicado.Columns.Add(numoperacion)
        dtDuplicado.Columns.Add(fechamov)
        dtDuplicado.Columns.Add(comprobante)
        dtDuplicado.Columns.Add(tipomov)
        dtDuplicado.Columns.Add(importeC)
        dtDuplicado.Columns.Add(importeD)


    End Sub

    ''' <summary>
    ''' dtDuplicado must already exist, which MakeTableDuplicados ensures; if it is Nothing, reading
    ''' Rows.Count throws.
    ''' </summary>
    Public Sub AgregarDetalleDuplicado()
        Dim obj As New PlanillaServicioFennobex
        ' MakeDataSetServicioFennobex runs on a new, local PlanillaServicioFennobex, not on this
        ' form.
        obj.MakeDataSetServicioFennobex()
        If dtDuplicado.Rows.Count = 0 Then
            DgDetalle2.TableStyles.Clear()
            DgDetalle2.DataSource = Nothing
        Else
            DgDetalle2.DataSource = dtDuplicado
            ' Moves the grid cursor to the first column of the last duplicate row, the same
            ' pattern CargarDetalle uses for dgdetalle.
            Dim dg1 As New DataGridCell(dtDuplicado.Rows.Count - 1, 0)
            DgDetalle2.CurrentCell = dg1
        End If
        ' AgregarNuevoDetalle runs whether or not there are duplicates, after DgDetalle2 has been
        ' bound or cleared.
        AgregarNuevoDetalle()

    End Sub
    
End Class
End Namespace

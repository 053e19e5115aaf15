' Rebuilds this form's detail grid from an account extract. It fetches extract rows for the
' account in TextBox3 and the Fecha1–Fecha2 range, and copies each one into a new row of the
' shared dtDetalle table. Each row gets its reconciliation flags, agent phone lookups, money
' columns and payment-type flags. Money values pass through the TxtMoneda controls, and the Text
' they hold after TextoSQL is what lands in the row, so those controls are overwritten on every
' iteration. For each row it also fetches the agent's payment forms, derives the amount to pay
' (apagar), and zeroes it for reconciled, giro or minicarga rows. Finally it enables LinkLabel2
' from the last row's activo value and binds dtDetalle to dgdetalle.
Imports System.Data.SqlClient
Imports System.Drawing.Color
Imports ClaseImportarExtractoCuenta

Namespace Stock
Partial Public Class PlanillaOrdenTrabajoExcel
    Inherits System.Windows.Forms.Form


    ''' <summary>
    ''' Fills dtDetalle with one row per extract row, in extract order, and refreshes the grid
    ''' binding. It must run on the UI thread because it writes to the TxtMoneda controls,
    ''' LinkLabel2 and dgdetalle.
    ''' </summary>
    Private Sub CargarDetalle_viejo()

        Dim dtExtracto As New DataTable
        Dim dtForPago As New DataTable
        Dim row As DataRow
        ' These accumulators are declared outside the loop, so any that a row does not assign keep
        ' the value left by an earlier row.
        Dim TotFac, TotDes, TotRet, TotApa, totdb, dc, dbsu, mnpda2, totadel As Decimal
        Dim TotFacSis, TotDesSis, TotRetSis As Decimal
        Dim totmultaC As Decimal
        Dim Activo As Integer
        ' Repaints the form before the extract query runs.
        Me.Refresh()

        dtExtracto.Rows.Clear()

        ' Val keeps only the leading numeric part of TextBox3, so "00123" is sent as "123" and
        ' non-numeric text is sent as "0".
        dtExtracto = ImportarExtractoCuenta.DsRecorrerFilas(CStr(Val(TextBox3.Text)), Fecha1.Text, Fecha2.Text)

        Me.Refresh()

        ' dtDetalle is emptied before MakeTableServicioFennobex, so the loop below starts
        ' numbering lines from 1.
        dtDetalle.Rows.Clear()
        MakeTableServicioFennobex()

        For i As Integer = 0 To dtExtracto.Rows.Count - 1
            Dim codseq As Integer

            ' Because dtDetalle starts empty and gains exactly one row per pass, codseq is i + 1
            ' and codseq - 1 addresses the row just added.
            codseq = dtDetalle.Rows.Count + 1
            row = dtDetalle.NewRow()
            row.Item("Lin") = codseq ' secuencia de linea
            dtDetalle.Rows.Add(row)
            dtDetalle.Rows(codseq - 1).Item("Codoperacion") = dtExtracto.Rows(i).Item("Codoperacion")

            ' CONCILIAR is True whenever ESTADO is non-zero.
            If dtExtracto.Rows(i).Item("ESTADO") = 0 Then
                dtDetalle.Rows(codseq - 1).Item("CONCILIAR") = False
            Else
                dtDetalle.Rows(codseq - 1).Item("CONCILIAR") = True
            End If

            ' A row with non-zero ESTADO has all three sub-flags cleared, and the checks below
            ' never set them again for it, since they require ESTADO = 0.
            If dtExtracto.Rows(i).Item("ESTADO") <> 0 Then
                dtDetalle.Rows(codseq - 1).Item("minicarga") = False
                dtDetalle.Rows(codseq - 1).Item("giros") = False
                dtDetalle.Rows(codseq - 1).Item("contrarecibos") = False
            End If

            ' When ESTADO is 0, each sub-flag mirrors whether its own state column is non-zero,
            ' for example ESTADOMINI = 2 gives minicarga True.
            If dtExtracto.Rows(i).Item("ESTADOMINI") = 0 And dtExtracto.Rows(i).Item("ESTADO") = 0 Then
                dtDetalle.Rows(codseq - 1).Item("minicarga") = False
            ElseIf dtExtracto.Rows(i).Item("ESTADOMINI") <> 0 And dtExtracto.Rows(i).Item("ESTADO") = 0 Then
                dtDetalle.Rows(codseq - 1).Item("minicarga") = True
            End If


            If dtExtracto.Rows(i).Item("ESTADOGIRO") = 0 And dtExtracto.Rows(i).Item("ESTADO") = 0 Then
                dtDetalle.Rows(codseq - 1).Item("giros") = False
            ElseIf dtExtracto.Rows(i).Item("ESTADOGIRO") <> 0 And dtExtracto.Rows(i).Item("ESTADO") = 0 Then
                dtDetalle.Rows(codseq - 1).Item("giros") = True
            End If

            If dtExtracto.Rows(i).Item("ESTADOCONTRARECIBOS") = 0 And dtExtracto.Rows(i).Item("ESTADO") = 0 Then
                dtDetalle.Rows(codseq - 1).Item("contrarecibos") = False
            ElseIf dtExtracto.Rows(i).Item("ESTADOCONTRARECIBOS") <> 0 And dtExtracto.Rows(i).Item("ESTADO") = 0 Then
                dtDetalle.Rows(codseq - 1).Item("contrarecibos") = True
            End If

            dtDetalle.Rows(codseq - 1).Item("codsecuencia") = dtExtracto.Rows(i).Item("codsecuencia")

            dtDetalle.Rows(codseq - 1).Item("supcod") = dtExtracto.Rows(i).Item("supcod")
            dtDetalle.Rows(codseq - 1).Item("supervisor") = dtExtracto.Rows(i).Item("supervisor")
            dtDetalle.Rows(codseq - 1).Item("agecod") = dtExtracto.Rows(i).Item("agecod")
            dtDetalle.Rows(codseq - 1).Item("cedula") = dtExtracto.Rows(i).Item("cedula")
            dtDetalle.Rows(codseq - 1).Item("interb") = dtExtracto.Rows(i).Item("interb")
            dtDetalle.Rows(codseq - 1).Item("telefono") = dtExtracto.Rows(i).Item("telefono")


            Dim monedag As String = ""
            Dim monedam As String = ""

            ' Both lookups read the PROVEEDOR row whose NUMEROTOL equals the agent code, for the
            ' current company. ISNULL makes a missing phone come back as 0 instead of NULL.
            monedag = Principal.funcion.Descripcion_Tabla("ISNULL(CELGIRO,0)", "PROVEEDOR", "NUMEROTOL", CStr(dtExtracto.Rows(i).Item("agecod")), CStr(Principal.EmpCodigo))
            monedam = Principal.funcion.Descripcion_Tabla("ISNULL(CELMINI,0)", "PROVEEDOR", "NUMEROTOL", CStr(dtExtracto.Rows(i).Item("agecod")), CStr(Principal.EmpCodigo))

            dtDetalle.Rows(codseq - 1).Item("celgiro") = monedag
            dtDetalle.Rows(codseq - 1).Item("celmini") = monedam
            dtDetalle.Rows(codseq - 1).Item("agente") = dtExtracto.Rows(i).Item("agente")
            dtDetalle.Rows(codseq - 1).Item("nombre") = dtExtracto.Rows(i).Item("nombre")
            dtDetalle.Rows(codseq - 1).Item("nombres") = dtExtracto.Rows(i).Item("nombres")
            dtDetalle.Rows(codseq - 1).Item("nombreb") = dtExtracto.Rows(i).Item("nombreb")
            dtDetalle.Rows(codseq - 1).Item("ADELANTO") = dtExtracto.Rows(i).Item("ADELANTO")

            ' The advance is kept aside for the fallback apagar formula further down.
            totadel = dtDetalle.Rows(codseq - 1).Item("ADELANTO")
            TxtMoneda1.Text = dtExtracto.Rows(i).Item("facant")
            TxtMoneda2.Text = dtExtracto.Rows(i).Item("descant")
            TxtMoneda3.Text = dtExtracto.Rows(i).Item("saldoant")
            TxtMoneda4.Text = dtExtracto.Rows(i).Item("comision")
            TxtMoneda5.Text = dtExtracto.Rows(i).Item("factura")
            TxtMoneda6.Text = dtExtracto.Rows(i).Item("descuento")
            TxtMoneda7.Text = dtExtracto.Rows(i).Item("pago")
            TxtMoneda8.Text = dtExtracto.Rows(i).Item("retencion")

            ' TxtMoneda1 to TxtMoneda8 and 18 to 19 serve here only as converters for the
            ' extract's money values. Their on-screen contents end up holding the last extract
            ' row's values.
            TxtMoneda18.Text = dtExtracto.Rows(i).Item("adelanto")
            TxtMoneda19.Text = dtExtracto.Rows(i).Item("multa")
            ' The raw extract values of factura, retencion and descuento are kept for the fallback
            ' apagar formula, separately from the system totals read below.
            TotFac = dtExtracto.Rows(i).Item("factura")


            TotRet = dtExtracto.Rows(i).Item("retencion")
            TotDes = dtExtracto.Rows(i).Item("descuento")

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

            ' Columns without a "sistema" suffix take the converted text of the extract values,
            ' while facsistema, dessistema and retsistema take the extract's computed totals
            ' unchanged.
            dtDetalle.Rows(codseq - 1).Item("facant") = TxtMoneda1.Text
            dtDetalle.Rows(codseq - 1).Item("descant") = TxtMoneda2.Text
            dtDetalle.Rows(codseq - 1).Item("saldoant") = TxtMoneda3.Text
            dtDetalle.Rows(codseq - 1).Item("comision") = TxtMoneda4.Text
            dtDetalle.Rows(codseq - 1).Item("factura") = TxtMoneda5.Text
            dtDetalle.Rows(codseq - 1).Item("facsistema") = dtExtracto.Rows(i).Item("totalcompra")
            dtDetalle.Rows(codseq - 1).Item("descuento") = TxtMoneda6.Text
            dtDetalle.Rows(codseq - 1).Item("dessistema") = dtExtracto.Rows(i).Item("totaldescuento")
            dtDetalle.Rows(codseq - 1).Item("pago") = TxtMoneda7.Text
            dtDetalle.Rows(codseq - 1).Item("pagoban") = dtExtracto.Rows(i).Item("pagoban")
            dtDetalle.Rows(codseq - 1).Item("pagobansu") = dtExtracto.Rows(i).Item("pagobansu")
            dtDetalle.Rows(codseq - 1).Item("pagoche") = dtExtracto.Rows(i).Item("pagoche")
            dtDetalle.Rows(codseq - 1).Item("pagoefe") = dtExtracto.Rows(i).Item("pagoefe")
            dtDetalle.Rows(codseq - 1).Item("tcash") = dtExtracto.Rows(i).Item("tcash")
            dtDetalle.Rows(codseq - 1).Item("deposito") = dtExtracto.Rows(i).Item("deposito")
            dtDetalle.Rows(codseq - 1).Item("retencion") = TxtMoneda8.Text
            dtDetalle.Rows(codseq - 1).Item("retsistema") = dtExtracto.Rows(i).Item("totalretencion")

            ' The system totals feed the apagar formula used when facsistema is positive.
            TotFacSis = dtExtracto.Rows(i).Item("totalcompra")
            TotDesSis = dtExtracto.Rows(i).Item("totaldescuento")
            TotRetSis = dtExtracto.Rows(i).Item("totalretencion")

            totmultaC = dtExtracto.Rows(i).Item("multa")


            ' apa is read right after recalcula(), and only its negative values are stored, as
            ' arecuperar; zero or positive values store 0.
            recalcula()

            TotApa = dtExtracto.Rows(i).Item("apagar")


            If apa < 0 Then
                dtDetalle.Rows(codseq - 1).Item("arecuperar") = apa
            Else
                dtDetalle.Rows(codseq - 1).Item("arecuperar") = 0
            End If


            ' apagar must hold a number here, because the comparisons with 0 below depend on it.
            If IsDBNull(TotApa) Or IsDBNull(dtDetalle.Rows(codseq - 1).Item("apagar")) Then
                dtDetalle.Rows(codseq - 1).Item("apagar") = 0
            End If

            ' TxtMoneda1 is reused to convert nopag, and the row stores its TxtMonedaBase instead
            ' of its Text.
            TxtMoneda1.Text = dtExtracto.Rows(i).Item("nopag")
            dtDetalle.Rows(codseq - 1).Item("nopag") = TxtMoneda1.TxtMonedaBase

            dtDetalle.Rows(codseq - 1).Item("anho") = dtExtracto.Rows(i).Item("anho")
            dtDetalle.Rows(codseq - 1).Item("mes") = dtExtracto.Rows(i).Item("mes")
            dtDetalle.Rows(codseq - 1).Item("activo") = dtExtracto.Rows(i).Item("activo")
            dtDetalle.Rows(codseq - 1).Item("nroremision") = dtExtracto.Rows(i).Item("nroremision")
            dtDetalle.Rows(codseq - 1).Item("multa") = dtExtracto.Rows(i).Item("multa")

            ' Only the value from the last processed row survives the loop, and it decides whether
            ' LinkLabel2 is enabled.
            Activo = dtExtracto.Rows(i).Item("activo")


            dtDetalle.Rows(codseq - 1).Item("ModificoUsuario") = "NO"
            dtForPago.Rows.Clear()
            ' Fetches this agent's payment forms for the same date range. Each form found sets its
            ' flag, marks ModificoUsuario as "SI" and overwrites the matching amount column.
            dtForPago = ImportarExtractoCuenta.DsFormaPago(CStr(dtExtracto.Rows(i).Item("agecod")), CStr(Fecha1.Text), CStr(Fecha2.Text))

            Dim i2 As Integer
            ' mnpda2 is reset per row, so if the block below throws before it is assigned, the
            ' advance deducted from apagar is 0.
            mnpda2 = 0
            Try
                ' All six payment flags and adelsistema are reset before the payment forms are
                ' applied, so flags from an earlier row cannot leak in.
                dtDetalle.Rows(codseq - 1).Item("DB") = False
                dtDetalle.Rows(codseq - 1).Item("MNPDA") = False
                dtDetalle.Rows(codseq - 1).Item("CHEMI") = False
                dtDetalle.Rows(codseq - 1).Item("CHPDA") = False
                dtDetalle.Rows(codseq - 1).Item("DBSU") = False
                dtDetalle.Rows(codseq - 1).Item("REC") = False
                dtDetalle.Rows(codseq - 1).Item("ModificoUsuario") = "NO"
                dtDetalle.Rows(codseq - 1).Item("adelsistema") = "0"

                If dtForPago.Rows.Count > 0 Then
                    For i2 = 0 To dtForPago.Rows.Count - 1
                        ' Codes are trimmed before matching, and any code not listed here is
                        ' ignored. If several forms share a code, the last one's IMPORTE wins.
                        Select Case CStr(dtForPago.Rows(i2).Item("NUMTIPOPAGO")).Trim

                            Case "DB"
                                dtDetalle.Rows(codseq - 1).Item("DB") = True
                                dtDetalle.Rows(codseq - 1).Item("ModificoUsuario") = "SI"
                                dtDetalle.Rows(codseq - 1).Item("pagoban") = dtForPago.Rows(i2).Item("IMPORTE")

                            Case "MNPDA"
                                dtDetalle.Rows(codseq - 1).Item("MNPDA") = True
                                dtDetalle.Rows(codseq - 1).Item("ModificoUsuario") = "SI"
                                ' MNPDA and REC both write pagoefe, so whichever appears later in
                                ' dtForPago sets the value.
                                dtDetalle.Rows(codseq - 1).Item("pagoefe") = dtForPago.Rows(i2).Item("IMPORTE")


                            Case "CHEMI"
                                dtDetalle.Rows(codseq - 1).Item("CHEMI") = True
                                dtDetalle.Rows(codseq - 1).Item("ModificoUsuario") = "SI"
                                dtDetalle.Rows(codseq - 1).Item("pagoche") = dtForPago.Rows(i2).Item("IMPORTE")


                            Case "TCH"
                                dtDetalle.Rows(codseq - 1).Item("CHPDA") = True
                                dtDetalle.Rows(codseq - 1).Item("ModificoUsuario") = "SI"
                                dtDetalle.Rows(codseq - 1).Item("tcash") = dtForPago.Rows(i2).Item("IMPORTE")


                            ' ANTCO sets no flag and records only the system advance, which
                            ' becomes mnpda2 and is subtracted from apagar.
                            Case "ANTCO"
                                dtDetalle.Rows(codseq - 1).Item("ModificoUsuario") = "SI"
                                dtDetalle.Rows(codseq - 1).Item("adelsistema") = dtForPago.Rows(i2).Item("IMPORTE")

                            Case "DBSU"
                                dtDetalle.Rows(codseq - 1).Item("DBSU") = True
                                dtDetalle.Rows(codseq - 1).Item("ModificoUsuario") = "SI"
                                dtDetalle.Rows(codseq - 1).Item("pagobansu") = dtForPago.Rows(i2).Item("IMPORTE")

                            Case "REC"
                                dtDetalle.Rows(codseq - 1).Item("REC") = True
                                dtDetalle.Rows(codseq - 1).Item("ModificoUsuario") = "SI"
                                dtDetalle.Rows(codseq - 1).Item("pagoefe") = dtForPago.Rows(i2).Item("IMPORTE")


                        End Select
                    Next
                End If

                mnpda2 = dtDetalle.Rows(codseq - 1).Item("adelsistema")

            Catch ex As Exception
                MsgBox(ex.Message, MsgBoxStyle.Exclamation)
            End Try

            ' Extract flags equal to 1 can only turn detail flags on. A flag already set from the
            ' payment forms is never cleared here.
            If dtExtracto.Rows(i).Item("DB") = 1 Then
                dtDetalle.Rows(codseq - 1).Item("DB") = True
            End If

            If dtExtracto.Rows(i).Item("MNPDA") = 1 Then
                dtDetalle.Rows(codseq - 1).Item("MNPDA") = True
            End If

            If dtExtracto.Rows(i).Item("CHEMI") = 1 Then
                dtDetalle.Rows(codseq - 1).Item("CHEMI") = True
            End If

            If dtExtracto.Rows(i).Item("CHPDA") = 1 Then
                dtDetalle.Rows(codseq - 1).Item("CHPDA") = True
            End If

            If dtExtracto.Rows(i).Item("DBSU") = 1 Then
                dtDetalle.Rows(codseq - 1).Item("DBSU") = True
            End If

            If dtExtracto.Rows(i).Item("REC") = 1 Then
                dtDetalle.Rows(codseq - 1).Item("REC") = True
            End If


            ' apagar is derived from the system totals only when facsistema is positive. For
            ' example, 1000 - 100 - 50 - 200 (mnpda2) gives 650 for an unreconciled row.
            If dtDetalle.Rows(codseq - 1).Item("facsistema") > 0 Then
                If dtDetalle.Rows(codseq - 1).Item("CONCILIAR") = False Then
                    dtDetalle.Rows(codseq - 1).Item("apagar") = (TotFacSis - TotDesSis - TotRetSis) - mnpda2
                Else
                    ' Each matching flag overwrites totdb, so when several flags are 1 the last
                    ' one checked decides. If none is 1, totdb keeps the value from an earlier
                    ' row, or 0 on the first.
                    If dtExtracto.Rows(i).Item("DB") = 1 Then
                        ' The payments are combined as pagoban minus the others before being
                        ' subtracted. With net 850, pagoban 500 and pagoefe 100 (pagoche and tcash
                        ' 0), totdb is 850 - 400 = 450.
                        totdb = (TotFacSis - TotDesSis - TotRetSis) - (dtExtracto.Rows(i).Item("pagoban") - dtExtracto.Rows(i).Item("pagoefe") _
                                    - dtExtracto.Rows(i).Item("pagoche") - dtExtracto.Rows(i).Item("tcash"))
                        dc = dtExtracto.Rows(i).Item("pagoban")
                    End If
                    If dtExtracto.Rows(i).Item("MNPDA") = 1 Then
                        totdb = (TotFacSis - TotDesSis - TotRetSis) - (dtExtracto.Rows(i).Item("pagoban") - dtExtracto.Rows(i).Item("pagoefe") _
                                    - dtExtracto.Rows(i).Item("pagoche") - dtExtracto.Rows(i).Item("tcash"))
                    End If
                    If dtExtracto.Rows(i).Item("CHEMI") = 1 Then
                        totdb = (TotFacSis - TotDesSis - TotRetSis) - (dtExtracto.Rows(i).Item("pagoban") - dtExtracto.Rows(i).Item("pagoefe") _
                                    - dtExtracto.Rows(i).Item("pagoche") - dtExtracto.Rows(i).Item("tcash"))
                    End If
                    If dtExtracto.Rows(i).Item("CHPDA") = 1 Then
                        totdb = (TotFacSis - TotDesSis - TotRetSis) - (dtExtracto.Rows(i).Item("pagoban") - dtExtracto.Rows(i).Item("pagoefe") _
                                    - dtExtracto.Rows(i).Item("pagoche") - dtExtracto.Rows(i).Item("tcash"))
                    End If
                    If dtExtracto.Rows(i).Item("DBSU") = 1 Then
                        ' DBSU is the only case that uses pagobansu instead of pagoban in the
                        ' payment term.
                        totdb = (TotFacSis - TotDesSis - TotRetSis) - (dtExtracto.Rows(i).Item("pagobansu") - dtExtracto.Rows(i).Item("pagoefe") _
                                    - dtExtracto.Rows(i).Item("pagoche") - dtExtracto.Rows(i).Item("tcash"))
                        dbsu = dtExtracto.Rows(i).Item("pagobansu")
                    End If

                    If dtExtracto.Rows(i).Item("REC") = 1 Then
                        totdb = (TotFacSis - TotDesSis - TotRetSis) - (dtExtracto.Rows(i).Item("pagoban") - dtExtracto.Rows(i).Item("pagoefe") _
                                    - dtExtracto.Rows(i).Item("pagoche") - dtExtracto.Rows(i).Item("tcash"))
                    End If
                    dtDetalle.Rows(codseq - 1).Item("apagar") = (totdb) - mnpda2
                End If
            End If

            ' A zero apagar, whether computed or defaulted above, falls back to the extract
            ' amounts. For example, factura 1000 - retencion 50 - descuento 100 - adelanto 200 -
            ' multa 30 gives 620.
            If dtDetalle.Rows(codseq - 1).Item("apagar") = 0 Then
                dtDetalle.Rows(codseq - 1).Item("apagar") = ((TotFac - TotRet - TotDes - totadel) - totmultaC)
            End If

            ' Reconciled rows, giro rows, and minicarga rows with a positive codsecuencia always
            ' end with apagar 0. VB's Or and And evaluate every operand here.
            If dtDetalle.Rows(codseq - 1).Item("CONCILIAR") = True _
                                        Or (dtDetalle.Rows(codseq - 1).Item("GIROS") = True) _
                                        Or ((dtDetalle.Rows(codseq - 1).Item("MINICARGA") = True) _
                                            And (dtDetalle.Rows(codseq - 1).Item("codsecuencia") > 0)) Then
                dtDetalle.Rows(codseq - 1).Item("apagar") = 0
            End If

        Next

        ' With no extract rows Activo stays 0, so the link is disabled.
        If Activo = 1 Then
            LinkLabel2.Enabled = True
        Else
            LinkLabel2.Enabled = False
        End If
        ' Table styles are built before binding so the grid picks them up. An empty result clears
        ' the styles and unbinds the grid instead.
        MakeStyleDetalle()
        If dtDetalle.Rows.Count > 0 Then
            dgdetalle.DataSource = dtDetalle
            Dim ultimoRegitro As Integer = dtDetalle.Rows.Count - 1
            ' Selects column 0 of the last row, so the grid opens on the newest line.
            Dim miCelda As New DataGridCell(ultimoRegitro, 0)
            dgdetalle.CurrentCell = miCelda
        Else
            dgdetalle.TableStyles.Clear()
            dgdetalle.DataSource = Nothing
        End If

    End Sub

End Class
End Namespace

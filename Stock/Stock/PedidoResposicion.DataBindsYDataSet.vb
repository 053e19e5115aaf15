' Loads order detail rows and product expiry rows from SentEstadistico into the form's DataGrids,
' and lets the user mark detail rows as confirmed by clicking them. Each loader copies one source
' row at a time into form controls or form fields. It then calls a builder, makedataset or
' makedatasetVencimiento, which reads those same controls and fields back into the bound tables
' detConci or detVencimiento. The controls therefore act as a staging buffer and are left holding
' the last row loaded. makedataset either appends a row or overwrites the row chosen by Linea,
' depending on EstadoDetalle.
Namespace Stock
Partial Public Class PedidoResposicion
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Rebuilds detConci from DsConciliar for condicionCCR and the current company. Source columns
    ''' "1" to "10", "31", "32" and "34" pass through TxtMoneda4–TxtMoneda15 and TxtMoneda61 and
    ''' land in the detConci columns SUC1–SUC10, SUC31, SUC32 and SUC34. TOTALPEDIDO passes through
    ''' TxtMoneda16 into "total".
    ''' </summary>
    Private Sub AsignarDataBindsGrilla()
        dtDetalle.Rows.Clear()
        CheckBox5.Checked = False
        ' makedataset assigns an i of its own, not this local, so calling it inside the loop does
        ' not disturb the loop counter.
        Dim i As Integer
        Try
            dtDetalle = SentEstadistico.DsConciliar(condicionCCR, Principal.EmpCodigo)
            detConci.Rows.Clear()
            ' One iteration per source row; if the query returns no rows, detConci stays empty and
            ' the Finally branch unbinds the grid.
            For i = 0 To dtDetalle.Rows.Count - 1

                acumulado = 0
                Boleta = (dtDetalle.Rows(i)("CODESTADISTICO"))
                TextBox3.Text = (dtDetalle.Rows(i)("CODIGOBARRA"))
                TextBox3.Tag = (dtDetalle.Rows(i)("CODPRODUCTO"))
                TextBox4.Text = (dtDetalle.Rows(i)("DESPRODUCTO"))
                TxtMoneda4.Text() = CDec(dtDetalle.Rows(i)("1"))
                TxtMoneda5.Text() = CDec(dtDetalle.Rows(i)("2"))
                TxtMoneda6.Text() = CDec(dtDetalle.Rows(i)("3"))
                TxtMoneda7.Text = CDec(dtDetalle.Rows(i)("4"))
                TxtMoneda8.Text() = CDec(dtDetalle.Rows(i)("5"))
                TxtMoneda9.Text() = CDec(dtDetalle.Rows(i)("6"))
                TxtMoneda10.Text() = CDec(dtDetalle.Rows(i)("7"))
                TxtMoneda11.Text() = CDec(dtDetalle.Rows(i)("8"))
                TxtMoneda12.Text() = CDec(dtDetalle.Rows(i)("9"))
                TxtMoneda13.Text() = CDec(dtDetalle.Rows(i)("10"))
                TxtMoneda14.Text() = CDec(dtDetalle.Rows(i)("31"))
                TxtMoneda15.Text() = CDec(dtDetalle.Rows(i)("32"))
                TxtMoneda61.Text() = CDec(dtDetalle.Rows(i)("34"))
                TxtMoneda16.Text() = CDec(dtDetalle.Rows(i)("TOTALPEDIDO"))
                ' TxtMoneda3 has no source column, so every row loaded here gets SUC13 = "0".
                TxtMoneda3.Text = "0"
                ' CONFIRMADO drives CheckBox5, which makedataset stores as CONFIRMAR, so the
                ' confirmed state in the grid mirrors the stored flag.
                conciliar = dtDetalle.Rows(i)("CONFIRMADO")
                If conciliar = False Then
                    CheckBox5.Checked = False
                Else
                    CheckBox5.Checked = True
                End If
                TxtMoneda4.TextoSQL(TxtMoneda4.Text)
                TxtMoneda5.TextoSQL(TxtMoneda5.Text)
                TxtMoneda6.TextoSQL(TxtMoneda6.Text)
                TxtMoneda7.TextoSQL(TxtMoneda7.Text)
                TxtMoneda8.TextoSQL(TxtMoneda8.Text)
                TxtMoneda9.TextoSQL(TxtMoneda9.Text)
                TxtMoneda10.TextoSQL(TxtMoneda10.Text)
                TxtMoneda11.TextoSQL(TxtMoneda11.Text)
                TxtMoneda12.TextoSQL(TxtMoneda12.Text)
                TxtMoneda13.TextoSQL(TxtMoneda13.Text)
                TxtMoneda14.TextoSQL(TxtMoneda14.Text)
                TxtMoneda15.TextoSQL(TxtMoneda15.Text)
                TxtMoneda3.TextoSQL(TxtMoneda3.Text)
                TxtMoneda61.TextoSQL(TxtMoneda61.Text)
                ' This appends only while EstadoDetalle is not Modificar. Otherwise the first
                ' source row would overwrite row Linea - 1, and only the rows after it would be
                ' appended, because makedataset resets EstadoDetalle.
                makedataset()
            Next

        Catch ex As Exception
            ' Any failure stops the loop. Rows already added stay in detConci, and the Finally
            ' block still binds or clears the grid.
            MsgBox(ex.ToString)
        Finally
            MakeStyleDetalle()
            ' The test is on the source table, not on detConci. If DsConciliar itself throws,
            ' dtDetalle keeps the rows cleared above, so the grid is unbound.
            If dtDetalle.Rows.Count <> 0 Then
                dgDetalle.DataSource = detConci
                Dim z As Integer = detConci.Rows.Count - 1
                Dim dgc As New DataGridCell(0, 0)
                dgDetalle.CurrentCell = dgc
                cmdGrabar.Focus()
            Else
                dgDetalle.TableStyles.Clear()
                dgDetalle.DataSource = Nothing
            End If
        End Try

    End Sub

    ''' <summary>
    ''' Fills the expiry grid for the product code held in TextBox3.Tag, so the Tag must be set
    ''' before this runs. dgDetalle_MouseUp calls it only after its Cargar* calls and only when
    ''' MANEJAVENC is 1.
    ''' </summary>
    Private Sub AsignarDataBindsVencimiento()
        dtVencimiento.Rows.Clear()
        Dim i As Integer
        Try
            dtVencimiento = SentEstadistico.DsRecorrerVencimiento(TextBox3.Tag)
            detVencimiento.Rows.Clear()
            For i = 0 To dtVencimiento.Rows.Count - 1
                ' Values are staged in the *VEN fields because makedatasetVencimiento takes no
                ' parameters and reads them from there.
                codproductoVEN = (dtVencimiento.Rows(i)("CODPRODUCTO"))
                sucursalVEN = (dtVencimiento.Rows(i)("SUCURSAL"))
                cantidadVEN = (dtVencimiento.Rows(i)("CANTIDAD"))
                vencimientoVEN = (dtVencimiento.Rows(i)("FECHAVCTO"))
                makedatasetVencimiento()
            Next
        Catch ex As Exception
            MsgBox(ex.ToString)
        Finally
            MakeStyleVencimiento()
            ' Unlike the detail loaders, the check is on detVencimiento itself, so a load that
            ' failed after adding at least one row is still shown.
            If detVencimiento.Rows.Count <> 0 Then
                dgVencimientos.DataSource = detVencimiento
                Dim z As Integer = detVencimiento.Rows.Count - 1
                Dim dgc As New DataGridCell(0, 0)
                dgVencimientos.CurrentCell = dgc
                TxtMoneda4.Focus()
            Else

                dgVencimientos.TableStyles.Clear()
                dgVencimientos.DataSource = Nothing
            End If
        End Try

    End Sub

    ''' <summary>
    ''' Follows the same flow as AsignarDataBindsGrilla, but the source is
    ''' DsRecorrerDetalleConfirmacionModificar keyed by TextBox2.Tag, the company and condicionMod.
    ''' Most values are staged in form fields, while makedataset still writes Boleta, CheckBox5 and
    ''' the current contents of the product and quantity controls into detConci.
    ''' </summary>
    Private Sub AsignarDataBindsGrillaModificar()
        dtDetalle.Rows.Clear()
        CheckBox5.Checked = False
        Dim i As Integer
        Try
            dtDetalle = SentEstadistico.DsRecorrerDetalleConfirmacionModificar(TextBox2.Tag, Principal.EmpCodigo, condicionMod)
            detConci.Rows.Clear()

            For i = 0 To dtDetalle.Rows.Count - 1
                Boleta = (dtDetalle.Rows(i)("NUMCHEQUE"))
                Desbanco = (dtDetalle.Rows(i)("DESBANCO"))
                FechaVencimiento = (dtDetalle.Rows(i)("FECHAVCTO"))
                moneda = (dtDetalle.Rows(i)("DESMONEDA"))
                conciliar = dtDetalle.Rows(i)("CONFIRMADO")
                If conciliar = False Then
                    CheckBox5.Checked = False
                Else
                    CheckBox5.Checked = True
                End If
                Tipo = (dtDetalle.Rows(i)("TIPO"))
                codbanco = (dtDetalle.Rows(i)("CODBANCO"))
                ' Precision depends on the currency: "GUARANIES" gets 0 decimals, and any other
                ' currency uses Principal.CANDECIMALESIMPORTE. The precision is set before Text is
                ' assigned and TextoSQL is called on it.
                If dtDetalle.Rows(i)("DESMONEDA") = "GUARANIES" Then
                    TxtMoneda2.TxtMonedaDecimales = 0
                Else
                    TxtMoneda2.TxtMonedaDecimales = Principal.CANDECIMALESIMPORTE
                End If
                TxtMoneda2.Text = (dtDetalle.Rows(i)("IMPORTE"))
                TxtMoneda2.TextoSQL(TxtMoneda2.Text)
                ' No conciliation date comes from the source, so it is blanked for each row.
                FechaConcilia = ""
                Beneficiario = (dtDetalle.Rows(i)("LIBRADOR"))
                Cobradorcheque = (dtDetalle.Rows(i)("DESCOBRADOR"))
                obscheque = (dtDetalle.Rows(i)("OBS"))
                codcobrador = (dtDetalle.Rows(i)("CODCOBRADOR"))
                codmoneda = (dtDetalle.Rows(i)("CODMONEDA"))
                makedataset()
            Next

        Catch ex As Exception
            MsgBox(ex.ToString)
        Finally
            MakeStyleDetalle()
            If dtDetalle.Rows.Count <> 0 Then
                dgDetalle.DataSource = detConci
                Dim z As Integer = detConci.Rows.Count - 1
                Dim dgc As New DataGridCell(0, 0)
                dgDetalle.CurrentCell = dgc
                cmdGrabar.Focus()
            Else
                dgDetalle.TableStyles.Clear()
                dgDetalle.DataSource = Nothing
            End If
        End Try

    End Sub

    ''' <summary>
    ''' Writes the staged controls into detConci. In Modificar mode it overwrites the row at index
    ''' Linea - 1, because Linea is 1-based, and records that line in LineaModificada. It then
    ''' resets Linea and EstadoDetalle, so the next call appends. In any other mode it appends a new
    ''' row and clears LineaModificada.
    ''' </summary>
    Private Sub makedataset()
        acumulado = 0

        If EstadoDetalle = Estados.Modificar Then
            detConci.Rows(Linea - 1)("CODESTADISTICO") = Boleta
            detConci.Rows(Linea - 1)("CODPRODUCTO") = TextBox3.Tag
            detConci.Rows(Linea - 1)("CODIGOBARRA") = TextBox3.Text
            detConci.Rows(Linea - 1)("DESPRODUCTO") = TextBox4.Text
            detConci.Rows(Linea - 1)("SUC1") = TxtMoneda4.Text()
            detConci.Rows(Linea - 1)("SUC2") = TxtMoneda5.Text()
            detConci.Rows(Linea - 1)("SUC3") = TxtMoneda6.Text()
            detConci.Rows(Linea - 1)("SUC4") = TxtMoneda7.Text()
            detConci.Rows(Linea - 1)("SUC5") = TxtMoneda8.Text()
            detConci.Rows(Linea - 1)("SUC6") = TxtMoneda9.Text()
            detConci.Rows(Linea - 1)("SUC7") = TxtMoneda10.Text()
            detConci.Rows(Linea - 1)("SUC8") = TxtMoneda11.Text()
            detConci.Rows(Linea - 1)("SUC9") = TxtMoneda12.Text()
            detConci.Rows(Linea - 1)("SUC10") = TxtMoneda13.Text()
            detConci.Rows(Linea - 1)("SUC31") = TxtMoneda14.Text()
            detConci.Rows(Linea - 1)("SUC32") = TxtMoneda15.Text()
            detConci.Rows(Linea - 1)("SUC34") = TxtMoneda61.Text()
            detConci.Rows(Linea - 1)("SUC13") = TxtMoneda3.Text
            detConci.Rows(Linea - 1)("total") = TxtMoneda16.Text()
            detConci.Rows(Linea - 1)("CONFIRMAR") = CheckBox5.Checked

            LineaModificada = Linea
            EstadoDetalleModificado = Estados.Modificar
            Linea = 0
            EstadoDetalle = Estados.Ninguno
        Else
            ' Example: with 3 rows, i becomes 4, and the new row gets Lin 4 and is filled at index
            ' 3. Lin thus equals index + 1 while rows are only appended.
            i = detConci.Rows.Count + 1

            newRow1 = detConci.NewRow
            newRow1("Lin") = i
            ' The row is added before its fields are set. Rows.Add puts it last, so index i - 1
            ' below addresses this new row.
            detConci.Rows.Add(newRow1)

            detConci.Rows(i - 1)("CODESTADISTICO") = Boleta
            detConci.Rows(i - 1)("CODPRODUCTO") = TextBox3.Tag
            detConci.Rows(i - 1)("CODIGOBARRA") = TextBox3.Text
            detConci.Rows(i - 1)("DESPRODUCTO") = TextBox4.Text
            detConci.Rows(i - 1)("SUC1") = TxtMoneda4.Text()
            detConci.Rows(i - 1)("SUC2") = TxtMoneda5.Text()
            detConci.Rows(i - 1)("SUC3") = TxtMoneda6.Text()
            detConci.Rows(i - 1)("SUC4") = TxtMoneda7.Text()
            detConci.Rows(i - 1)("SUC5") = TxtMoneda8.Text()
            detConci.Rows(i - 1)("SUC6") = TxtMoneda9.Text()
            detConci.Rows(i - 1)("SUC7") = TxtMoneda10.Text()
            detConci.Rows(i - 1)("SUC8") = TxtMoneda11.Text()
            detConci.Rows(i - 1)("SUC9") = TxtMoneda12.Text()
            detConci.Rows(i - 1)("SUC10") = TxtMoneda13.Text()
            detConci.Rows(i - 1)("SUC31") = TxtMoneda14.Text()
            detConci.Rows(i - 1)("SUC32") = TxtMoneda15.Text()
            detConci.Rows(i - 1)("SUC34") = TxtMoneda61.Text()
            detConci.Rows(i - 1)("SUC13") = TxtMoneda3.Text
            detConci.Rows(i - 1)("total") = TxtMoneda16.Text()
            detConci.Rows(i - 1)("CONFIRMAR") = CheckBox5.Checked
            LineaModificada = 0
            EstadoDetalleModificado = Estados.Ninguno
        End If

    End Sub
    ''' <summary>
    ''' Appends one row to detVencimiento from the *VEN fields, numbering Linea from 1. For example,
    ''' the third row gets Linea 3 at index 2.
    ''' </summary>
    Private Sub makedatasetVencimiento()
        Dim i As Integer = detVencimiento.Rows.Count + 1

        newRow1 = detVencimiento.NewRow
        newRow1("Linea") = i
        detVencimiento.Rows.Add(newRow1)

        detVencimiento.Rows(i - 1)("CODPRODUCTO") = codproductoVEN
        detVencimiento.Rows(i - 1)("SUCURSAL") = sucursalVEN
        detVencimiento.Rows(i - 1)("CANTIDAD") = cantidadVEN
        detVencimiento.Rows(i - 1)("FECHAVCTO") = vencimientoVEN
    End Sub

    ''' <summary>
    ''' Handles a click on the detail grid. The Cargar* calls run before the MANEJAVENC query, which
    ''' takes the product code from TextBox3.Tag.
    ''' </summary>
    Private Sub dgDetalle_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles dgDetalle.MouseUp
        Try
            Dim dg As DataGrid = DirectCast(sender, DataGrid)
            Dim hti As DataGrid.HitTestInfo = dg.HitTest(e.X, e.Y)

            ' Linea takes the value in the grid's first column for the clicked row. makedataset
            ' later treats it as a 1-based row number.
            Linea = dgDetalle(hti.Row, 0)

            dgDetalle.Select(hti.Row)
            CargarLinea()
            CargarStockActual()
            CargarVenta()
            CargarSaldo()
            ' The expiry grid is cleared before the query. A product without expiry tracking, or a
            ' query that throws, therefore never leaves the previous product's dates on screen.
            dgVencimientos.TableStyles.Clear()
            dgVencimientos.DataSource = Nothing
            manejavenc = Principal.funcion.ExecuteScalar("SELECT MANEJAVENC FROM PRODUCTOS WHERE CODPRODUCTO = " & CLng(TextBox3.Tag) & "")
            ' Only a MANEJAVENC value of 1 loads expiry rows; any other value leaves the grid
            ' empty.
            If manejavenc = 1 Then
                AsignarDataBindsVencimiento()
            Else
                dgVencimientos.TableStyles.Clear()
                dgVencimientos.DataSource = Nothing
            End If

            ' Each click toggles CONFIRMAR on the clicked row. Unconfirming also runs limpiartxt,
            ' which sets TextBox3.Tag back to 0.
            If detConci.Rows(hti.Row)("CONFIRMAR") = False Then

                detConci.Rows(hti.Row)("CONFIRMAR") = True
                CheckBox5.Checked = True
            Else
                detConci.Rows(hti.Row)("CONFIRMAR") = False
                CheckBox5.Checked = False
                limpiartxt()
            End If
            acumulado = 0
            cant = 0
            ' Re-syncs the highlight of every row with its CONFIRMAR flag. Several confirmed rows
            ' can stay selected at once, and the Select call above is undone if the row was just
            ' unconfirmed.
            For i = 0 To detConci.Rows.Count - 1
                If detConci.Rows(i)("CONFIRMAR") = True Then
                    dgDetalle.Select(i)
                Else
                    dgDetalle.UnSelect(i)
                End If
            Next
        Catch ex As Exception
            MsgBox(ex.ToString)
        Finally

        End Try
    End Sub
    ''' <summary>
    ''' Resets the product code and description, unbinds the expiry grid and blanks the quantity and
    ''' total controls. The blanked controls include TxtMoneda4–TxtMoneda16 and TxtMoneda61, which
    ''' makedataset reads.
    ''' </summary>
    Private Sub limpiartxt()
        TextBox3.Tag = 0
        TextBox3.Text = ""
        TextBox4.Text = ""
        dgVencimientos.TableStyles.Clear()
        dgVencimientos.DataSource = Nothing
        TxtMoneda42.Text = ""
        TxtMoneda41.Text = ""
        TxtMoneda40.Text = ""
        TxtMoneda39.Text = ""
        TxtMoneda38.Text = ""
        TxtMoneda37.Text = ""
        TxtMoneda36.Text = ""
        TxtMoneda35.Text = ""
        TxtMoneda34.Text = ""
        TxtMoneda33.Text = ""
        TxtMoneda32.Text = ""
        TxtMoneda31.Text = ""
        TxtMoneda59.Text = ""
        TxtMoneda30.Text = ""
        TxtMoneda29.Text = ""
        TxtMoneda28.Text = ""
        TxtMoneda27.Text = ""
        TxtMoneda26.Text = ""
        TxtMoneda25.Text = ""
        TxtMoneda24.Text = ""
        TxtMoneda23.Text = ""
        TxtMoneda22.Text = ""
        TxtMoneda21.Text = ""
        TxtMoneda20.Text = ""
        TxtMoneda19.Text = ""
        TxtMoneda18.Text = ""
        TxtMoneda60.Text = ""
        TxtMoneda17.Text = ""
        TxtMoneda16.Text = ""
        TxtMoneda15.Text = ""
        TxtMoneda61.Text = ""
        TxtMoneda14.Text = ""
        TxtMoneda13.Text = ""
        TxtMoneda12.Text = ""
        TxtMoneda11.Text = ""
        TxtMoneda10.Text = ""
        TxtMoneda9.Text = ""
        TxtMoneda8.Text = ""
        TxtMoneda7.Text = ""
        TxtMoneda6.Text = ""
        TxtMoneda5.Text = ""
        TxtMoneda4.Text = ""
        TxtMoneda45.Text = ""
        TxtMoneda46.Text = ""
        TxtMoneda47.Text = ""
        TxtMoneda48.Text = ""
        TxtMoneda49.Text = ""
        TxtMoneda50.Text = ""
        TxtMoneda51.Text = ""
        TxtMoneda52.Text = ""
        TxtMoneda53.Text = ""
        TxtMoneda54.Text = ""
        TxtMoneda55.Text = ""
        TxtMoneda56.Text = ""
        TxtMoneda57.Text = ""
        TxtMoneda58.Text = ""
        TxtMoneda57.Text = ""
    End Sub
End Class
End Namespace

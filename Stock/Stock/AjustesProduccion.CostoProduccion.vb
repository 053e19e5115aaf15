' Links an inventory adjustment to an open poultry production run and prices one detail row from
' that run's current cost. Clicking LinkLabel5 in edit mode finds the first detail row whose
' product fits the branch type: the chick product at non-production branches, the chicken product
' at production branches. It checks that an open run exists for the branch and lot, then calls the
' matching costing routine. That routine rewrites the row's average cost and total and
' recalculates totals. The actualizarProduccion flag and the check boxes record the choice, and
' the lot field TextBox5 keeps a branch code in its Tag, filled by a '*' lookup or checked on
' leave.
Namespace Stock
Partial Public Class AjustesProduccion
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Acts only while cmdGrabar is enabled. Rows are scanned in grid order and the handler exits
    ''' after the first matching row, so at most one row is priced per click. Any exception raised
    ''' here or in the costing routines is caught and shown through Mensaje.
    ''' </summary>
    Private Sub LinkLabel5_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles LinkLabel5.LinkClicked
        Try
            If cmdGrabar.Enabled = True Then
                ' A lot must be chosen before any link is made.
                If TextBox5.Text.Trim = "" Then 'Agregado el 18-08-11
                    Mensaje("Ingrese un Lote!", WinPopup1)
                    TextBox5.Focus()
                    Exit Sub
                End If
                Dim i As Integer
                ' A click while FlatCheckBox1 is already checked only clears the box and the flag;
                ' the row priced earlier keeps its cost and total.
                If FlatCheckBox1.Checked Then
                    FlatCheckBox1.Checked = False
                    FlatCheckBox1.Text = "Sin Producción"
                    actualizarProduccion = False
                    TextBox9.Focus()
                Else

                    For i = 0 To detAjustes.Rows.Count - 1
                        ' Chick product rows are linked only at branches where
                        ' Es_sucursalProduccion returns 0.
                        If detAjustes.Rows(i).Item("CodProducto") = CODPOLLITO And funcion.Es_sucursalProduccion(TextBox2.Tag, EmpCodigo) = 0 Then 'si es pollito bb  en sucursales que no son de Produccion...
                            If TextBox5.Text <> "" Then 'pedimos que tenga los datos de la cabecera de produccion para actualizar., lote
                                ' A zero result is taken as no open run (FECHAFIN still null) for
                                ' this branch and lot; the inner join also requires the run to
                                ' have at least one detail row.
                                If funcion.Validar_Tabla("P.CODPRODUCCION", "PRODUCCIONPOLLO P INNER JOIN PRODUCCIONPOLLODETALLE PD ON PD.CODPRODUCCION = P.CODPRODUCCION", "P.FECHAFIN IS NULL AND P.CODSUCLOTE = " & Val(CStr(TextBox5.Tag)) & " AND P.CODSUCURSAL", TextBox2.Tag, EmpCodigo) = 0 Then
                                    MsgBox("No hay Producción en curso", MsgBoxStyle.Critical, "Ajuste")
                                    FlatCheckBox1.Checked = False
                                    FlatCheckBox1.Text = "Sin Producción"
                                    actualizarProduccion = False
                                    TextBox9.Focus()
                                    Exit Sub
                                End If
                            Else
                                If funcion.Validar_Tabla("P.CODPRODUCCION", "PRODUCCIONPOLLO P INNER JOIN PRODUCCIONPOLLODETALLE PD ON PD.CODPRODUCCION = P.CODPRODUCCION", "P.FECHAFIN IS NULL AND P.CODSUCURSAL", TextBox2.Tag, EmpCodigo) = 0 Then
                                    MsgBox("No hay Producción en curso", MsgBoxStyle.Critical, "Ajuste")
                                    FlatCheckBox1.Checked = False
                                    FlatCheckBox1.Text = "Sin Producción"
                                    actualizarProduccion = False
                                    TextBox9.Focus()
                                    Exit Sub
                                End If
                            End If
                            'Insertamos el costo de la Producción
                            ActualizarCostoProduccion(i)
                            ' Reached only after an open run was found; the check box, flag and
                            ' message are set once the row has been priced.
                            FlatCheckBox1.Checked = True
                            FlatCheckBox1.Text = "Actualizar Producción"
                            actualizarProduccion = True
                            MsgBox("Este Ajuste actualizará un proceso de Producción", MsgBoxStyle.Information, "Ajuste")
                            TextBox9.Focus()
                            Exit Sub
                        ElseIf detAjustes.Rows(i).Item("CodProducto") = CODPOLLO And funcion.Es_sucursalProduccion(TextBox2.Tag, EmpCodigo) >= 1 Then 'si es pollo (crece del pollito al pollo) en sucursales de Produccion...
                            If TextBox5.Text <> "" Then 'pedimos que tenga los datos de la cabecera de produccion para actualizar., lote
                                ' Same open-run test as the chick path, against PRODUCCIONGALLINA
                                ' and its detail table.
                                If funcion.Validar_Tabla("P.CODPRODUCCION", "PRODUCCIONGALLINA P INNER JOIN PRODUCCIONGALLINADETALLE PD ON PD.CODPRODUCCION = P.CODPRODUCCION", "P.FECHAFIN IS NULL AND P.CODSUCLOTE = " & Val(CStr(TextBox5.Tag)) & " AND P.CODSUCURSAL", TextBox2.Tag, EmpCodigo) = 0 Then
                                    MsgBox("No hay Producción de Gallos y Gallinas ponedoras en curso", MsgBoxStyle.Critical, "Ajuste")
                                    FlatCheckBox2.Checked = False
                                    FlatCheckBox2.Text = "Sin Producción"
                                    actualizarProduccion = False
                                    TextBox9.Focus()
                                    Exit Sub
                                End If
                            Else
                                If funcion.Validar_Tabla("P.CODPRODUCCION", "PRODUCCIONGALLINA P INNER JOIN PRODUCCIONGALLINADETALLE PD ON PD.CODPRODUCCION = P.CODPRODUCCION", "P.FECHAFIN IS NULL AND P.CODSUCURSAL", TextBox2.Tag, EmpCodigo) = 0 Then
                                    MsgBox("No hay Producción de Gallos y Gallinas ponedoras en curso", MsgBoxStyle.Critical, "Ajuste")
                                    FlatCheckBox2.Checked = False
                                    FlatCheckBox2.Text = "Sin Producción"
                                    actualizarProduccion = False
                                    TextBox9.Focus()
                                    Exit Sub
                                End If
                            End If
                            'Insertamos el costo de la Producción
                            ActualizarCostoProduccionGallina(i)
                            FlatCheckBox2.Checked = True
                            FlatCheckBox2.Text = "Actualizar Producción Gallina"
                            actualizarProduccion = True
                            MsgBox("Este Ajuste actualizará un proceso de Producción de Gallos y Gallinas ponedoras", MsgBoxStyle.Information, "Ajuste")
                            TextBox9.Focus()
                            Exit Sub
                        End If
                    Next
                End If
            End If
        Catch ex As Exception
            Mensaje("Error General" & ex.Message, WinPopup1)
        End Try
    End Sub
    ''' <summary>
    ''' Prices detail row indice from the open chick production run. The run is looked up again by
    ''' branch and, when a lot is given, by lot; its currency and current cost are read, and if the
    ''' header currency in TextBox6.Tag differs, the cost becomes costo * TxtMoneda1 / the run's
    ''' rate. Example: cost 100, TxtMoneda1 7000, rate 5000 gives 140; with Cantidad 3 the total is
    ''' 420, rounded to Candecimales places.
    ''' </summary>
    Private Sub ActualizarCostoProduccion(ByVal indice As Integer)
        Dim cod As Long
        If TextBox5.Text.Trim <> "" Then
            cod = funcion.Validar_Tabla("CODPRODUCCION", "PRODUCCIONPOLLO", "FECHAFIN IS NULL AND CODSUCLOTE = " & Val(CStr(TextBox5.Tag)) & " AND CODSUCURSAL", TextBox2.Tag, EmpCodigo)
        Else
            cod = funcion.Validar_Tabla("CODPRODUCCION", "PRODUCCIONPOLLO", "FECHAFIN IS NULL AND CODSUCURSAL", TextBox2.Tag, EmpCodigo)
        End If
        ' The run's currency code decides below whether the cost needs converting into the
        ' adjustment's currency.
        Dim codmoneda As Long = funcion.Validar_Tabla("CODMONEDA", "PRODUCCIONPOLLO", "CODPRODUCCION", cod, EmpCodigo) 'cotizacion
        costo = funcion.Descripcion_Tabla("''), (COSTOACTUAL", "PRODUCCIONPOLLO", "CODPRODUCCION", cod, EmpCodigo) 'costo promedio
        If TextBox6.Tag <> codmoneda Then 'la moneda cabecera de ajuste es diferente a la moneda de produccion 
            cotizacion = funcion.Descripcion_Tabla("''), (COTIZACION1", "PRODUCCIONPOLLO", "CODPRODUCCION", cod, EmpCodigo)
            costo = costo * CDec(TxtMoneda1.Text) / cotizacion
        End If
        limpiarDetalle()
        ' TxtMoneda19 and TxtMoneda6 act only as formatters here: values go in through TextoSQL
        ' and their Text is what gets stored in the row's Costopromedio and Total.
        TxtMoneda19.TextoSQL(costo)
        TxtMoneda6.TextoSQL(Math.Round(CDec(detAjustes.Rows(indice).Item("Cantidad")) * costo, Candecimales))
        detAjustes.Rows(indice).Item("Costopromedio") = TxtMoneda19.Text
        detAjustes.Rows(indice).Item("Total") = TxtMoneda6.Text
        limpiarDetalle()
        ' Totals are rebuilt after the row changes so the adjustment totals include the new row
        ' total.
        MakeTotales()
    End Sub
    ''' <summary>
    ''' Same steps as ActualizarCostoProduccion, but the open run, currency, cost and rate come from
    ''' PRODUCCIONGALLINA instead of PRODUCCIONPOLLO.
    ''' </summary>
    Private Sub ActualizarCostoProduccionGallina(ByVal indice As Integer)
        Dim cod As Long
        If TextBox5.Text.Trim <> "" Then
            cod = funcion.Validar_Tabla("CODPRODUCCION", "PRODUCCIONGALLINA", "FECHAFIN IS NULL AND CODSUCLOTE = " & Val(CStr(TextBox5.Tag)) & " AND CODSUCURSAL", TextBox2.Tag, EmpCodigo)
        Else
            cod = funcion.Validar_Tabla("CODPRODUCCION", "PRODUCCIONGALLINA", "FECHAFIN IS NULL AND CODSUCURSAL", TextBox2.Tag, EmpCodigo)
        End If
        Dim codmoneda As Long = funcion.Validar_Tabla("CODMONEDA", "PRODUCCIONGALLINA", "CODPRODUCCION", cod, EmpCodigo) 'cotizacion
        costo = funcion.Descripcion_Tabla("''), (COSTOACTUAL", "PRODUCCIONGALLINA", "CODPRODUCCION", cod, EmpCodigo) 'costo promedio
        If TextBox6.Tag <> codmoneda Then 'la moneda cabecera de ajuste es diferente a la moneda de produccion 
            cotizacion = funcion.Descripcion_Tabla("''), (COTIZACION1", "PRODUCCIONGALLINA", "CODPRODUCCION", cod, EmpCodigo)
            costo = costo * CDec(TxtMoneda1.Text) / cotizacion
        End If
        limpiarDetalle()
        TxtMoneda19.TextoSQL(costo)
        TxtMoneda6.TextoSQL(Math.Round(CDec(detAjustes.Rows(indice).Item("Cantidad")) * costo, Candecimales))
        detAjustes.Rows(indice).Item("Costopromedio") = TxtMoneda19.Text
        detAjustes.Rows(indice).Item("Total") = TxtMoneda6.Text
        limpiarDetalle()
        MakeTotales()
    End Sub
    ''' <summary>
    ''' Both radio buttons send focus back to TextBox9, but only in edit mode.
    ''' </summary>
    Private Sub RadioButton1_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles RadioButton1.Click, RadioButton2.Click
        If cmdGrabar.Enabled = True Then
            TextBox9.Focus()
        End If
    End Sub
    ''' <summary>
    ''' Has effect only in edit mode; while checked, the product group and detail grid are disabled,
    ''' so the row priced from production cannot be edited until the box is cleared again.
    ''' </summary>
    Private Sub FlatCheckBox1_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles FlatCheckBox1.CheckedChanged
        If cmdGrabar.Enabled Then
            If FlatCheckBox1.Checked = True Then
                GroupBox1.Enabled = False 'Producto
                dgDetalle.Enabled = False 'Detalle
            Else
                GroupBox1.Enabled = True 'Producto
                dgDetalle.Enabled = True 'detalle
            End If
        End If
    End Sub
    Private Sub cmdImprimir_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdImprimir.Click
        ImprimirComprobante()
    End Sub

    Private Sub Fecha1_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Fecha1.TextChanged
    End Sub

    Private Sub TxtMoneda3_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtMoneda3.TextChanged
    End Sub
    Private Sub TextBox9_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox9.TextChanged
    End Sub
    Private Sub TextBox2_TextChanged(ByVal sender As Object, ByVal e As EventArgs) Handles TextBox2.TextChanged
    End Sub
    Private Sub TextBox3_TextChanged(ByVal sender As Object, ByVal e As EventArgs) Handles TextBox3.TextChanged
    End Sub
    ''' <summary>
    ''' Up and Down arrows move to the previous field (TextBox2) and the next one (TextBox3).
    ''' </summary>
    Private Sub TextBox5_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox5.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox2.Focus()
            Case Keys.Down
                TextBox3.Focus()
        End Select
    End Sub
    Private Sub TextBox5_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox5.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)

        ' Enter goes to TextBox3 while it is still empty, otherwise skips ahead to Fecha1.
        If KeyAscii = 13 Then
            If TextBox3.Text = "" Then
                TextBox3.Focus()
            Else
                Fecha1.Focus()
            End If
        End If


        ' '*' opens a lookup limited to branches with TIPO = 2 for this company; a returned key of
        ' "0" means nothing was chosen and the fields stay as they were. Setting Handled keeps the
        ' '*' out of the text.
        If KeyAscii = 42 Then
            Buscar_Tabla("SUCURSAL", "DESSUCURSAL", "CODSUCURSAL", "NUMSUCURSAL", "Buscar Lote", "TIPO = 2 AND CODEMPRESA=", "", "", "", "", "", "", "", "", "", "", "")
            If Campo_clave_tablas <> "0" Then
                TextBox5.Tag = Campo_clave_tablas
                TextBox5.Text = Campo_numero_tablas
                Label14.Text = Campo_descripcion_tablas
            End If
            e.Handled = True
        End If
        ' A character with code 0 is swallowed as well.
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub
    Private Sub TextBox5_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox5.TextChanged
    End Sub
    ''' <summary>
    ''' After the general code check, whose message is shown through Mensaje, the branch's TIPO is
    ''' read by the Tag code; any value other than 2 is rejected and the text, Tag (reset to 0) and
    ''' label are cleared, so only branches the '*' lookup would offer are kept.
    ''' </summary>
    Private Sub TextBox5_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox5.Validated

        Dim tipo As String
        Mensaje(funcion.validacion_codigo_tabla_dependiente(cmdGrabar, TextBox5, Label14, "CODSUCURSAL", "SUCURSAL", "DESSUCURSAL", "NUMSUCURSAL", EmpCodigo), WinPopup1)
        If TextBox5.Text.Trim <> "" Then
            tipo = funcion.Descripcion_Tabla("TIPO", "SUCURSAL", "CODSUCURSAL", TextBox5.Tag, EmpCodigo)
            If tipo <> 2 Then
                Mensaje("Codigo no Válido", WinPopup1)
                TextBox5.Text = ""
                TextBox5.Tag = 0
                Label14.Text = ""
                TextBox5.Focus()

            End If
        End If
    End Sub
    Private Sub TxtMoneda19_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtMoneda19.TextChanged
    End Sub

    Private Sub Textbox4_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Textbox4.TextChanged

    End Sub
    Private Sub Label7_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Label7.Click

    End Sub

End Class
End Namespace

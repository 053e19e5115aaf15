Namespace Stock
Partial Public Class OrdenProduccionDerivado
    Inherits System.Windows.Forms.Form

    Private Sub TextBox9_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox9.Validated
        Dim sSql As String = ""
        If Me.cmdGrabar.Enabled = False Then
        Else
            If TextBox9.Text <> "" Then
                If funcion.Descripcion_Tabla("CODIGOBARRA", "PRODUCTOS", "CODIGOBARRA", TextBox9.Text.Trim, EmpCodigo) = "0" Then
                    Mensaje("Producto no existe", WinPopup1)
                    TextBox9.Focus()
                Else
                    TextBox9.Tag = funcion.Validar_Tabla("CODPRODUCTO", "PRODUCTOS", "CODIGOBARRA", TextBox9.Text, EmpCodigo & "AND PRODUCTOACTIVO = 1")
                    sSql = funcion.Descripcion_Tabla("CODFORMULA", "PRODUCCIONDERIVADOFORMULA", "ESTADO = 1 AND CODPRODUCTO", Val(TextBox9.Tag), EmpCodigo)
                    TextBox10.Tag = sSql
                    If Val(TextBox9.Tag) > 0 Then
                        If funcion.Validar_Tabla("CODFORMULA", "PRODUCCIONDERIVADOFORMULA", "ESTADO = 1 AND CODPRODUCTO", Val(TextBox9.Tag), EmpCodigo) > 0 Then
                            If dtProductos.Rows.Count > 0 And estadoDetalle <> 2 Then
                                Mensaje("No puede ingresar mas de un producto", WinPopup1)
                                AgregarNuevosProductos()
                            Else
                                TextBox8.Tag = funcion.Validar_Tabla("CODMONEDA", "PRODUCTOS", "CODPRODUCTO", Val(TextBox9.Tag), EmpCodigo)
                                TextBox8.Text = funcion.Descripcion_Tabla("NUMMONEDA", "MONEDA", "CODMONEDA", Val(TextBox8.Tag), EmpCodigo)
                                Label11.Text = funcion.Descripcion_Tabla("DESMONEDA", "MONEDA", "CODMONEDA", Val(TextBox8.Tag), EmpCodigo)
                                MonedaCotizacion()
                                rendimiento = funcion.Descripcion_Tabla("''), (RENDIMIENTO", "PRODUCCIONDERIVADOFORMULA", "ESTADO = 1 AND CODPRODUCTO", Val(TextBox9.Tag), EmpCodigo)
                                If estadoDetalle = 0 Then
                                    If TxtMoneda3.Text = "" Then TxtMoneda3.TextoSQL(rendimiento)
                                End If
                                Dim dt As New DataTable
                                TextBox10.Text = funcion.Descripcion_Tabla("DESPRODUCTO", "PRODUCTOS", "CODPRODUCTO", Val(TextBox9.Tag), EmpCodigo)
                                dt.Rows.Clear()
                                dt = sentOrdenProduccion.DsMateriaPrima(Val(TextBox9.Tag), Val(TextBox2.Tag), EmpCodigo, TxtMoneda3.TxtMonedaBase, Fecha1.FechaCadena, Principal.CODPOLLITO, Principal.CODPOLLO, Val(TextBox10.Tag))
                                costo = 0
                                cantidad = 0
                                aux = 0
                                For y As Integer = 0 To dt.Rows.Count - 1
                                    cantidad = dt.Rows(y).Item("CANTIDAD")
                                    TxtMoneda6.TextoSQL(cantidad)
                                    TxtMoneda7.TextoSQL(CDec(dt.Rows(y).Item("COSTOPROMEDIO")))
                                    If Val(TextBox8.Tag) <> Val(Val(dt.Rows(y).Item("CODMONEDA"))) Then
                                        cotizacionProducto = funcion.Moneda_Cotizacion(EmpCodigo, Val(dt.Rows(y).Item("CODMONEDA")), Fecha1.FechaCadena).Tables("Table").Rows(0).Item("Cotizacion1venta")
                                        cotizacionMoneda = TxtMoneda1.Text
                                        aux = CDec(TxtMoneda7.Text) * CDec(TxtMoneda6.Text)
                                        costo += (aux * cotizacionProducto / cotizacionMoneda)
                                    Else
                                        costo = costo + (CDec(TxtMoneda7.Text) * CDec(TxtMoneda6.Text))
                                    End If
                                Next
                                dt.Dispose()
                                TxtMoneda4.Text = Math.Round(costo / rendimiento, 5)
                                TxtMoneda4.TextoSQL(TxtMoneda4.Text)
                                aux = TxtMoneda3.Text
                                costo = TxtMoneda4.Text
                                TxtMoneda5.TextoSQL(Math.Round(aux * costo, canDecimalesRedondeo))
                            End If
                        Else
                            AgregarNuevosProductos()
                            Mensaje("El Producto ingresado no tiene fórmula o no existe!", WinPopup1)
                            TextBox9.Focus()
                        End If
                    End If
                End If
            End If
        End If
    End Sub

    Private Sub TxtMoneda3_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtMoneda3.Validated
        If Me.cmdGrabar.Enabled = False Then
        Else
            If TxtMoneda3.Text <> "" Then
                aux = TxtMoneda3.Text
                costo = TxtMoneda4.Text
                TxtMoneda5.TextoSQL(Math.Round(costo * aux, canDecimalesRedondeo))
            End If
        End If
    End Sub

    Private Sub TextBox6_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox6.Validated
        Mensaje(funcion.validacion_codigo_tabla_dependiente(cmdGrabar, TextBox6, Label15, "CODSUCURSAL", "SUCURSAL", "DESSUCURSAL", "NUMSUCURSAL", EmpCodigo), WinPopup1)
        If TextBox6.Text <> "" And TextBox6.ReadOnly = False Then
            Dim stockactual As Decimal
            Dim cantidad1 As Decimal
            If Fecha1.FechaCadena <> Now.ToShortDateString Then
                stockactual = funcion.Descripcion_Tabla("''), " & _
            "(ISNULL(DBO.FN_STOCK_SUCURSAL(CODSUCURSAL, CODPRODUCTO, CAST('" & Fecha1.FechaCadena & "' AS DATETIME), " & Principal.CODPOLLITO & ", " & Principal.CODPOLLO & "), 0)", _
            "PRODUCTOSUCURSAL", _
            "CODSUCURSAL = " & Val(TextBox6.Tag) & " " & _
            "AND CODPRODUCTO = " & Val(TextBox14.Tag) & "--", _
            "", EmpCodigo)
            Else
                stockactual = funcion.Descripcion_Tabla("''), " & _
           "(CANTIDAD", "PRODUCTOSUCURSAL", _
           "CODSUCURSAL = " & Val(TextBox6.Tag) & " " & _
           "AND CODPRODUCTO = " & Val(TextBox14.Tag) & "--", _
            "", EmpCodigo)
            End If
            cantidad1 = dtMateriaPrima.Rows(dgMateriaPrima.CurrentRowIndex).Item("CANTIDAD")
            If cantidad1 > stockactual Then
                Mensaje("La cantidad en stock del producto " & vbCrLf & _
 Label20.Text & " " & vbCrLf & "en la sucursal " & vbCrLf & _
 Label15.Text & vbCrLf & _
 " no es suficiente", WinPopup1)
                TextBox6.Tag = "0"
                TextBox6.Text = ""
                Label15.Text = ""
                TextBox6.Focus()
            Else
                Mensaje("Sucursal agregada", WinPopup1)
                dtMateriaPrima.Rows(dgMateriaPrima.CurrentRowIndex).Item("CODSUCURSAL") = TextBox6.Tag
                dtMateriaPrima.Rows(dgMateriaPrima.CurrentRowIndex).Item("SUCURSAL") = Label15.Text
                TextBox6.ReadOnly = True
                TextBox6.Tag = "0"
                TextBox6.Text = ""
                Label15.Text = ""
                TextBox14.Tag = "0"
                TextBox14.Text = ""
                Label20.Text = ""
                SeleccionarMateriaPrima()
            End If
        Else
            TextBox6.ReadOnly = True
            TextBox6.Tag = "0"
            TextBox6.Text = ""
            Label15.Text = ""
            TextBox14.Tag = "0"
            TextBox14.Text = ""
            Label20.Text = ""
        End If
    End Sub

    Private Sub cmdEditFotmula_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdEditFotmula.Click

        If TextBox9.Text.Trim <> "" Then
            Dim I, J1, numero1 As String
            Dim otro As OrdenProdEditarFormulaDerivados
            J1 = TextBox15.Text.Trim
            numero1 = 0
            For i1 As Integer = 1 To TextBox15.Text.Trim.Length
                I = Mid(TextBox15.Text.Trim, i1, 1)
                If Mid(TextBox15.Text.Trim, i1, 1) = "/" Then
                    numero1 = 1
                    Exit For
                Else
                    numero1 = 0
                End If
            Next
            If numero1 = 1 Then
                Mensaje("Debe elejir una formula original para poder editar", WinPopup1)
                Exit Sub
            End If

            otro = New OrdenProdEditarFormulaDerivados
            otro.Textbox4.Tag = TextBox10.Tag
            If otro.ShowDialog = Windows.Forms.DialogResult.OK Then
                TextBox10.Tag = otro.Textbox4.Tag
                TextBox9.Tag = otro.textbox2.Tag
                TextBox15.Text = otro.Textbox4.Text.Trim
            End If
            otro.Dispose()
            Me.Enabled = True
            TextBox9_Validated(Nothing, Nothing) 'recargar datos porque cambiar
            dtMateriaPrima.Rows.Clear()
            AgregarProductos()
        Else
            Mensaje("Seleccione una Receta", WinPopup1)
        End If
    End Sub

    Private Sub TxtMoneda3_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtMoneda3.TextChanged

    End Sub

    Private Sub dgMateriaPrima_Navigate(ByVal sender As Object, ByVal ne As System.Windows.Forms.NavigateEventArgs) Handles dgMateriaPrima.Navigate

    End Sub

    Private Sub TxtMoneda11_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtMoneda11.KeyDown
        If e.KeyCode = Keys.Up Then
            TxtMoneda10.Focus()
        ElseIf e.KeyCode = Keys.Down Then
            TxtMoneda9.Focus()
        End If
    End Sub

    Private Sub TxtMoneda11_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda11.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        If KeyAscii = 13 Then TextBox9.Focus()

        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TxtMoneda11_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtMoneda11.Validated
        If TxtMoneda11.Text <> "" And Val(TxtMoneda11.Text) <> 0 Then
            dtMateriaPrima.Rows(dgMateriaPrima.CurrentRowIndex).Item("CANTIDAD") = TxtMoneda10.Text
            dtMateriaPrima.Rows(dgMateriaPrima.CurrentRowIndex).Item("COSTO") = TxtMoneda11.Text
            dtMateriaPrima.Rows(dgMateriaPrima.CurrentRowIndex).Item("TOTAL") = Math.Round(CDec(TxtMoneda10.Text) * CDec(TxtMoneda11.Text), canDecimalesRedondeo)
            Call RecalcularCostos()
            TxtMoneda10.Text = ""
            TxtMoneda11.Text = ""
        End If
    End Sub

    Private Sub MakeTableFormula()
        dtFormulaK = New DataTable("dtFormula")
        Dim column1, column2, column3, column4, column5 As DataColumn
        column1 = New DataColumn("Codigo", GetType(String))
        column2 = New DataColumn("CodProducto", GetType(Long))
        column3 = New DataColumn("Cantidad", GetType(String))
        column4 = New DataColumn("Costo", GetType(String))
        column5 = New DataColumn("Total", GetType(String))

        dtFormulaK.Columns.Add(column1)
        dtFormulaK.Columns.Add(column3)
        dtFormulaK.Columns.Add(column2)
        dtFormulaK.Columns.Add(column4)
        dtFormulaK.Columns.Add(column5)

    End Sub

    Private Sub RecalcularCostos()
        Dim cant, nCant, cantidadBase, canBase, cc, cantidadPr, costoProd, t1 As Decimal
        Try
            MakeTableFormula()
            dtFormulaK.Rows.Clear()
            For i As Integer = 0 To dtMateriaPrima.Rows.Count - 1
                dtFormulaK.Rows.Add(dtFormulaK.NewRow)
                dtFormulaK.Rows(i).Item("CODIGO") = dtProductos.Rows(0).Item("CODFORMULA")
                dtFormulaK.Rows(i).Item("CODPRODUCTO") = dtMateriaPrima.Rows(i).Item("CODPRODUCTO")
                canBase = Math.Round(CDec(dtProductos.Rows(0).Item("CANTIDAD")), 5)
                cantidadPr = Math.Round(CDec(dtMateriaPrima.Rows(i).Item("CANTIDAD")), 5)
                costoProd = Math.Round(CDec(dtMateriaPrima.Rows(i).Item("COSTO")), 5)
                cantidadBase = cantidadPr / canBase
                cc = Math.Round(costoProd * cantidadBase, 5)
                dtFormulaK.Rows(i).Item("CANTIDAD") = Math.Round(cantidadBase, 5)
                dtFormulaK.Rows(i).Item("COSTO") = Math.Round(cc, 5)
                nCant += cantidadBase
                cant += cc
            Next
            dtFormulaK.Rows(0).Item("total") = nCant
            dtProductos.Rows(0).Item("COSTO") = Math.Round(cant, 5)
            t1 = cant * canBase
            dtProductos.Rows(0).Item("TOTAL") = Math.Round(t1, canDecimalesRedondeo)
            TxtMoneda9.TextoSQL(Math.Round(t1, canDecimalesRedondeo))
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub

    Private Sub TxtMoneda10_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtMoneda10.KeyDown
        If e.KeyCode = Keys.Up Then
            TextBox9.Focus()
        ElseIf e.KeyCode = Keys.Down Then
            TxtMoneda11.Focus()
        End If
    End Sub

    Private Sub TxtMoneda10_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda10.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        If KeyAscii = 13 Then TxtMoneda11.Focus()

        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

End Class
End Namespace

' Validates the inputs of a pasta production order and keeps its cost fields current. Accepting a
' product barcode looks up the product's active formula, currency and yield. It then sums the
' raw-material costs, converted into the product's currency, to get a unit cost and a total for
' the quantity. Editing the quantity recomputes only the total, and choosing a branch checks that
' branch's stock of the selected raw material before assigning it to the grid row. The
' formula-edit button swaps in an edited formula, reruns the barcode validation and rebuilds the
' materials.
Namespace Stock
Partial Public Class OrdenProduccionPasta
    Inherits System.Windows.Forms.Form

    Private Sub TextBox9_Validated(sender As Object, e As EventArgs) Handles TextBox9.Validated
        Dim formula As String = ""
        ' Nothing is recalculated while the save button is disabled.
        If cmdGrabar.Enabled = False Then Exit Sub
        If TextBox9.Text <> "" Then
            ' A result of "0" means no matching barcode, so the method stops before any tag is
            ' overwritten.
            If funcion.Descripcion_Tabla("CODIGOBARRA", "PRODUCTOS", "CODIGOBARRA", TextBox9.Text.Trim, EmpCodigo) = "0" Then
                Mensaje("Producto no existe", WinPopup1)
                TextBox9.Focus()
                Exit Sub
            End If
            ' TextBox9.Tag holds the active product's code. Later lookups use Val of it, so an
            ' unknown product gives 0 and the block at the next If is skipped.
            TextBox9.Tag = funcion.Validar_Tabla("CODPRODUCTO", "PRODUCTOS", "CODIGOBARRA", TextBox9.Text, EmpCodigo & "AND PRODUCTOACTIVO = 1")
            ' The formula code kept in TextBox10.Tag is later passed to DsMateriaPrima and to the
            ' formula-edit dialog.
            formula = funcion.Descripcion_Tabla("CODFORMULA", "PRODUCCIONPASTAFORMULA", " ESTADO = 1 AND CODPRODUCTO", Val(TextBox9.Tag), EmpCodigo)
            TextBox10.Tag = formula
            If Val(TextBox9.Tag) > 0 Then
                If funcion.Validar_Tabla("CODFORMULA", "PRODUCCIONPASTAFORMULA", "CODFORMULA =" & formula & " AND ESTADO = 1 AND CODPRODUCTO", Val(TextBox9.Tag), EmpCodigo) > 0 Then
                    ' Only one product is allowed per order: existing rows are rejected unless
                    ' estadoDetalle is 2.
                    If dtProductos.Rows.Count > 0 And estadoDetalle <> 2 Then
                        Mensaje("No puede ingresar mas de un producto", WinPopup1)
                        AgregarNuevosProductos()
                        Exit Sub
                    End If
                    ' TextBox8.Tag holds the product's currency code, which each material's
                    ' currency is compared against below.
                    TextBox8.Tag = funcion.Validar_Tabla("CODMONEDA", "PRODUCTOS", "CODPRODUCTO", Val(TextBox9.Tag), EmpCodigo)
                    TextBox8.Text = funcion.Descripcion_Tabla("NUMMONEDA", "MONEDA", "CODMONEDA", Val(TextBox8.Tag), EmpCodigo)
                    Label11.Text = funcion.Descripcion_Tabla("DESMONEDA", "MONEDA", "CODMONEDA", Val(TextBox8.Tag), EmpCodigo)
                    MonedaCotizacion()

                    rendimiento = funcion.Descripcion_Tabla("''), (RENDIMIENTO", "PRODUCCIONPASTAFORMULA", "ESTADO = 1 AND CODPRODUCTO", Val(TextBox9.Tag), EmpCodigo)
                    ' The yield fills the quantity only when estadoDetalle is 0 and the quantity
                    ' is empty, so a quantity the user typed is kept.
                    If estadoDetalle = 0 Then
                        If TxtMoneda3.Text = "" Then
                            TxtMoneda3.TextoSQL(rendimiento)
                        End If
                    End If
                    Dim dtMateriales As New DataTable
                    TextBox10.Text = funcion.Descripcion_Tabla("DESPRODUCTO", "PRODUCTOS", "CODPRODUCTO", Val(TextBox9.Tag), EmpCodigo)
                    dtMateriales.Rows.Clear()
                    dtMateriales = sentOrdenProduccion.DsMateriaPrima(Val(TextBox9.Tag), Val(TextBox2.Tag), EmpCodigo, TxtMoneda3.TxtMonedaBase, Val(TextBox10.Tag))
                    costo = 0
                    cantidad = 0
                    aux = 0
                    ' Each material adds cost times quantity. Example: cost 2 × quantity 10 = 20
                    ' in another currency with a sale rate of 5, while TxtMoneda1 holds 1, adds
                    ' 20*5/1 = 100. In the same currency it adds 20 directly.
                    For r = 0 To dtMateriales.Rows.Count - 1 Step 1
                        cantidad = dtMateriales.Rows(r).Item("CANTIDAD")
                        TxtMoneda6.TextoSQL(cantidad)
                        TxtMoneda7.TextoSQL(CDec(dtMateriales.Rows(r).Item("COSTOPROMEDIO")))
                        If Val(TextBox8.Tag) <> Val(Val(dtMateriales.Rows(r).Item("CODMONEDA"))) Then
                            ' The rate comes from Cotizacion1venta in the first row of the
                            ' returned table for the date in Fecha1.
                            cotizacionProducto = funcion.Moneda_Cotizacion(EmpCodigo, Val(dtMateriales.Rows(r).Item("CODMONEDA")), Fecha1.FechaCadena).Tables("Table").Rows(0)("Cotizacion1venta")
                            cotizacionMoneda = TxtMoneda1.Text
                            aux = CDec(TxtMoneda7.Text) * CDec(TxtMoneda6.Text)
                            costo = costo + aux * cotizacionProducto / cotizacionMoneda
                        Else
                            costo = costo + (CDec(TxtMoneda7.Text) * CDec(TxtMoneda6.Text))
                        End If
                    Next
                    dtMateriales.Dispose()
                    ' Unit cost is the total material cost divided by the yield, rounded to 5
                    ' decimals. Example: 100 / 8 = 12.5.
                    TxtMoneda4.Text = Math.Round(costo / rendimiento, 5)
                    TxtMoneda4.TextoSQL(TxtMoneda4.Text)

                    aux = TxtMoneda3.Text
                    costo = TxtMoneda4.Text
                    ' Total is quantity times unit cost, rounded to canDecimalesRedondeo. Example:
                    ' 8 × 12.5 = 100.
                    TxtMoneda5.TextoSQL(Math.Round(aux * costo, canDecimalesRedondeo))
                Else
                    AgregarNuevosProductos()
                    Mensaje("El Producto ingresado no tiene fórmula o no existe!", WinPopup1)
                    TextBox9.Focus()
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Recomputes only the total, using the unit cost already in TxtMoneda4 without reading the
    ''' materials again.
    ''' </summary>
    Private Sub TxtMoneda3_Validated(sender As Object, e As EventArgs) Handles TxtMoneda3.Validated
        If cmdGrabar.Enabled = False Then Exit Sub
        If TxtMoneda3.Text <> "" Then
            aux = TxtMoneda3.Text
            costo = TxtMoneda4.Text
            TxtMoneda5.TextoSQL(Math.Round(costo * aux, canDecimalesRedondeo))
        End If
    End Sub

    Private Sub TextBox6_Validated(sender As Object, e As EventArgs) Handles TextBox6.Validated
        ' This call fills TextBox6.Tag with the branch code and Label15 with its description, and
        ' its message is shown.
        Mensaje(funcion.validacion_codigo_tabla_dependiente(cmdGrabar, TextBox6, Label15, "CODSUCURSAL", "SUCURSAL", "DESSUCURSAL", "NUMSUCURSAL", EmpCodigo), WinPopup1)
        If TextBox6.Text <> "" And TextBox6.ReadOnly = False Then
            ' Stock held in the chosen branch for the raw material whose code is in TextBox14.Tag.
            Dim cantExistente As Decimal = funcion.Descripcion_Tabla("''), (CANTIDAD", "PRODUCTOSUCURSAL", "CODSUCURSAL = " & Val(TextBox6.Tag) & " AND CODPRODUCTO = " & Val(TextBox14.Tag) & "--", "", EmpCodigo)
            ' The required quantity comes from the grid's current row, so that row must still be
            ' the selected material.
            Dim cantMP As Decimal = dtMateriaPrima.Rows(dgMateriaPrima.CurrentRowIndex)("CANTIDAD")
            If cantMP > cantExistente Then
                Mensaje("La cantidad en stock del producto " & vbCrLf & Label20.Text & " en la sucursal " & vbCrLf & Label15.Text & vbCrLf & " no es suficiente", WinPopup1)
                ' On a shortfall the branch is cleared and focus returns, so another branch can be
                ' chosen.
                TextBox6.Tag = "0"
                TextBox6.Text = ""
                Label15.Text = ""
                TextBox6.Focus()
            Else
                Mensaje("Sucursal agregada", WinPopup1)
                ' The branch is written into the current row. The branch and material fields are
                ' then cleared and TextBox6 is locked until SeleccionarMateriaPrima selects the
                ' next material.
                dtMateriaPrima.Rows(dgMateriaPrima.CurrentRowIndex)("CODSUCURSAL") = TextBox6.Tag
                dtMateriaPrima.Rows(dgMateriaPrima.CurrentRowIndex)("SUCURSAL") = Label15.Text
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
            ' Empty or read-only input only resets the branch and material fields.
            TextBox6.ReadOnly = True
            TextBox6.Tag = "0"
            TextBox6.Text = ""
            Label15.Text = ""
            TextBox14.Tag = "0"
            TextBox14.Text = ""
            Label20.Text = ""
        End If
    End Sub

    Private Sub cmdEditFotmula_Click(sender As Object, e As EventArgs) Handles cmdEditFotmula.Click
        Dim resultado, textoFormula, textoActual As String
        Dim r As Integer
        If TextBox9.Text.Trim <> "" Then
            resultado = TextBox15.Text.Trim
            textoFormula = 0
            ' A "/" anywhere in the formula text marks it as not an original formula, and editing
            ' is refused.
            For r = 1 To TextBox15.Text.Trim.Length
                textoActual = Mid(TextBox15.Text.Trim, r, 1)
                If Mid(TextBox15.Text.Trim, r, 1) = "/" Then
                    textoFormula = 1
                    Exit For
                End If
                textoFormula = 0
            Next
            If textoFormula = 1 Then
                Mensaje("Debe elejir una formula original para poder editar", WinPopup1)
            Else
                ' The dialog receives the current formula code. On OK, the new formula code,
                ' product code and formula text are copied back.
                Dim MiEditarFormualr = New OrdenProdEditarFormulaPasta
                MiEditarFormualr.Textbox4.Tag = TextBox10.Tag
                If MiEditarFormualr.ShowDialog() = Windows.Forms.DialogResult.OK Then
                    TextBox10.Tag = MiEditarFormualr.Textbox4.Tag
                    TextBox9.Tag = MiEditarFormualr.textbox2.Tag
                    TextBox15.Text = MiEditarFormualr.Textbox4.Text.Trim
                End If
                MiEditarFormualr.Dispose()
                Me.Enabled = True
                ' Rerunning the barcode validation with the new formula code recomputes the costs.
                ' The raw-material rows are then cleared and rebuilt by AgregarProductos.
                TextBox9_Validated(Nothing, Nothing)
                dtMateriaPrima.Rows.Clear()
                AgregarProductos()
            End If
        Else
            Mensaje("Seleccione una Receta", WinPopup1)
        End If
    End Sub

    ''' <summary>
    ''' Empty handler: typing a barcode triggers nothing until validation.
    ''' </summary>
    Private Sub TextBox9_TextChanged(sender As Object, e As EventArgs) Handles TextBox9.TextChanged

    End Sub

    ''' <summary>
    ''' Empty handler, so text changes here have no effect.
    ''' </summary>
    Private Sub TextBox3_TextChanged(sender As Object, e As EventArgs) Handles TextBox3.TextChanged
    End Sub
End Class
End Namespace

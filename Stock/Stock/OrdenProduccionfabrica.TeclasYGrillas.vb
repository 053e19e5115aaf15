Namespace Stock
Partial Public Class OrdenProduccionfabrica

    ''' <summary>
    ''' Up and Down move through the header and the line as in the cooked goods' order: TextBox4,
    ''' TextBox5, Fecha1, TextBox7, TextBox8, the two rates, the formula's product, its quantity and
    ''' cost, then back to the branch.
    ''' </summary>
    Private Sub Campos_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox4.KeyDown, TextBox5.KeyDown, Fecha1.KeyDown,
            TextBox7.KeyDown, TextBox8.KeyDown, TxtMoneda1.KeyDown, TxtMoneda2.KeyDown, TextBox9.KeyDown, TxtMoneda3.KeyDown, TxtMoneda4.KeyDown
        Dim orden As Control() = {TextBox2, TextBox3, TextBox4, TextBox5, Fecha1, TextBox7, TextBox8, TxtMoneda1, TxtMoneda2, TextBox9, TxtMoneda3, TxtMoneda4}
        Dim i As Integer = Array.IndexOf(orden, sender)
        If e.KeyCode = Keys.Up Then orden((i + orden.Length - 1) Mod orden.Length).Focus()
        If e.KeyCode = Keys.Down Then orden((i + 1) Mod orden.Length).Focus()
    End Sub

    ''' <summary>
    ''' Enter goes on as in the cooked goods' order; '*' opens the search of the box's table (supplier,
    ''' currency while it can be changed, the products with a formula in force, the branch of a raw
    ''' material); the quantity's Enter adds the line. Keys outside StringCadena are swallowed.
    ''' </summary>
    Private Sub Campos_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox5.KeyPress, Fecha1.KeyPress, TextBox6.KeyPress,
            TextBox7.KeyPress, TextBox8.KeyPress, TextBox9.KeyPress, TxtMoneda1.KeyPress, TxtMoneda2.KeyPress, TxtMoneda3.KeyPress
        Dim caja As Control = CType(sender, Control)
        Dim permitidas As String = If(sender Is Fecha1, "0123456789/*" & Chr(8) & Chr(13) & " ", If(sender Is TextBox6, Chr(13) & "*", StringCadena))
        If TypeOf sender IsNot TxtMoneda.TxtMoneda AndAlso InStr(permitidas, e.KeyChar) = 0 Then e.Handled = True : Exit Sub
        If e.KeyChar = ChrW(13) Then
            If sender Is TextBox5 Then Fecha1.Focus()
            If sender Is Fecha1 Then TextBox7.Focus()
            If sender Is TextBox8 Then TxtMoneda1.Focus()
            If sender Is TextBox7 OrElse sender Is TxtMoneda1 OrElse sender Is TxtMoneda2 OrElse sender Is TextBox6 Then TextBox9.Focus()
            If sender Is TextBox9 Then
                If TextBox9.Text <> "" Then
                    TxtMoneda3.Focus()
                ElseIf cmdGrabar.Enabled Then
                    cmdGrabar.Focus()
                Else
                    cmdNuevo.Focus()
                End If
            End If
            If sender Is TxtMoneda3 Then
                TextBox9.Focus()
                If cmdGrabar.Enabled Then AgregarProductos()
            End If
            e.Handled = sender Is TextBox6
        ElseIf e.KeyChar = "*"c AndAlso TypeOf sender IsNot TxtMoneda.TxtMoneda AndAlso sender IsNot TextBox7 Then
            e.Handled = True
            Dim etiqueta As Control = Nothing
            If sender Is Fecha1 Then
                Mensaje(Fecha1.Mensaje, WinPopup1)
                Exit Sub
            ElseIf sender Is TextBox5 Then
                Buscar_Tabla("PROVEEDOR", "APELLIDO", "CODPROVEEDOR", "NUMPROVEEDOR", "Buscar Proveedor", "", "", "", "NOMBRE", "Nombre", "NUMCEDULA", "DNI", "RUC", "RUC", "", "", "", "", 0L, "100")
                etiqueta = Label7
            ElseIf sender Is TextBox8 AndAlso Not TextBox8.ReadOnly Then
                Buscar_Tabla("MONEDA", "DESMONEDA", "CODMONEDA", "NUMMONEDA", "Buscar Moneda", "", "", "", "", "", "", "", "", "", "", "", "", "", 0L, "100")
                etiqueta = Label11
            ElseIf sender Is TextBox9 Then
                Buscar_Tabla("PRODUCTOS P INNER JOIN PRODUCCIONFORMULAPRODUCTOFABRICA PF ON PF.CODPRODUCTO = P.CODPRODUCTO INNER JOIN PRODUCCIONFORMULAFABRICA PFF ON PFF.CODFORMULA = PF.CODFORMULA",
                             "P.DESPRODUCTO", "P.CODPRODUCTO", "P.CODIGOBARRA", "Buscar Fórmula", "PFF.ESTADO = 1 AND P.PRODUCTOACTIVO = 1 AND P.CODEMPRESA =", "", "", "", "", "", "", "", "", "", "", "", "", 0L, "100")
            ElseIf sender Is TextBox6 AndAlso Not TextBox6.ReadOnly Then
                Buscar_Tabla("PRODUCTOSUCURSAL PS INNER JOIN SUCURSAL S ON S.CODSUCURSAL = PS.CODSUCURSAL", "S.DESSUCURSAL", "S.CODSUCURSAL", "S.NUMSUCURSAL", "Buscar Sucursal",
                             "PS.CODPRODUCTO = " & Val(TextBox14.Tag) & " AND PS.CANTIDAD > 0 AND S.CODEMPRESA = ", "", "", "PS.CANTIDAD", "Cantidad", "", "", "", "", "", "", "", "", 0L, "100")
                etiqueta = Label15
            Else
                Exit Sub
            End If
            If Campo_clave_tablas <> 0 Then
                caja.Tag = Campo_clave_tablas
                caja.Text = Campo_numero_tablas
                If etiqueta IsNot Nothing Then etiqueta.Text = Campo_descripcion_tablas
            End If
        End If
    End Sub

    ''' <summary>The product line clicked goes back into its boxes to be changed, while the order can be saved.</summary>
    Private Sub dgProductos_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles dgProductos.MouseUp
        If Not cmdGrabar.Enabled Then
            cmdNuevo.Focus()
        ElseIf dgProductos.CurrentRowIndex >= 0 AndAlso dgProductos.CurrentRowIndex < dtProductos.Rows.Count Then
            linea = dgProductos.CurrentRowIndex
            CargarLineaProductos()
        End If
    End Sub

    ''' <summary>
    ''' A raw material clicked while a new order is typed: one that no branch supplies yet opens the
    ''' branch box for it (TextBox6_Validated gives it the branch), as the cooked goods' order does.
    ''' </summary>
    Private Sub dgMateriaPrima_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles dgMateriaPrima.MouseUp
        If Not cmdGrabar.Enabled Then cmdNuevo.Focus() : Exit Sub
        Dim i As Integer = dgMateriaPrima.CurrentRowIndex
        Vaciar(TextBox6, Label15, TextBox14, Label20)
        TextBox6.Tag = "0"
        TextBox14.Tag = "0"
        TextBox6.ReadOnly = True
        If cmdGrabar.Text = "&Grabar" AndAlso i >= 0 AndAlso i < dtMateriaPrima.Rows.Count AndAlso Val(dtMateriaPrima.Rows(i)("CODSUCURSAL")) = 0 Then
            TextBox6.ReadOnly = False
            TextBox14.Tag = Val(dtMateriaPrima.Rows(i)("CODPRODUCTO"))
            TextBox14.Text = CStr(dtMateriaPrima.Rows(i)("CODIGOBARRA"))
            Label20.Text = CStr(dtMateriaPrima.Rows(i)("PRODUCTO"))
            TextBox6.Focus()
        End If
        SeleccionarMateriaPrima()
    End Sub

End Class
End Namespace

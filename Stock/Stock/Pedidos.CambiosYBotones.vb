' When the price-list code field is validated, the form resolves that code, checks it against the
' seller, product, branch and quantity, then fills in a suggested unit price and the line amount.
' Each check that fails shows a message, moves focus and stops, so later steps run only once every
' earlier check has passed. The resolved key is kept in TextBox5.Tag, and the other SQL conditions
' read it from there. The unit price goes through the TxtMoneda4 text box more than once, and
' precioventalista is re-read from that box after each TextoSQL call.
Imports System.Data.SqlClient
Imports System.Math
Imports System.Globalization.CultureInfo
Namespace Stock
Partial Public Class Pedidos
    Inherits System.Windows.Forms.Form

    Private Sub TextBox5_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox5.Validated
        ' Validar_Tabla returns 0 when no row is found. Any other value is stored in Tag and used
        ' as the list key in the conditions below.
        TextBox5.Tag = Principal.funcion.Validar_Tabla("CODLISTA", "TIPOLISTA", "NUMLISTA", TextBox5.Text, Principal.EmpCodigo)
        If TextBox5.Tag = 0 Then
            Mensaje("Código no Existe..")
            TextBox5.Text = ""
            TextBox5.Focus()
        Else
            If TextBox5.Tag <> 0 Then
                ' The condition ends in "AND CODVENDEDOR " and the seller key is passed as a
                ' separate argument. If the seller has no such list, the detail is cleared and
                ' focus jumps to TextBox9 instead of back to TextBox5.
                If Principal.funcion.Validar_Tabla_Sin_Empresa("CODLISTA", "VENDEDORLISTAPRECIO", "CODLISTA = " & TextBox5.Tag & " " & " AND CODVENDEDOR ", TextBox7.Tag) = 0 Then
                    Mensaje("El Vendedor no tiene cargada esta Lista " & TextBox5.Text & " ")
                    limpiarDetalle()
                    TextBox9.Focus()
                    Exit Sub
                End If
                ' A PRECIO row must exist for this list, product (TextBox9.Tag), branch
                ' (TextBox17.Tag) and company, before any quantity range is considered.
                If Principal.funcion.Validar_Tabla("CODLISTA", "PRECIO", "CODLISTA = " & TextBox5.Tag & " " & " AND CODPRODUCTO = " & TextBox9.Tag & " AND CODSUCURSAL = " & TextBox17.Tag & " AND CODEMPRESA = " & Principal.EmpCodigo & " ---", "", Principal.EmpCodigo) = 0 Then
                    Mensaje("Este Producto no tiene cargado Precio para esta Sucursal y la Lista " & TextBox5.Text & " ")
                    TextBox5.Focus()
                    Exit Sub
                End If
                If TxtMoneda3.Text <> "" Then
                    Dim cant As String = TxtMoneda3.Text
                    ' Turns a grouped, comma-decimal entry into invariant form. For example,
                    ' "1.234,5" becomes "1234.5" and parses as 1234.5. The range check is skipped
                    ' entirely when the quantity box is empty.
                    cant = cant.Replace(".", "")
                    cant = cant.Replace(",", ".")
                    Dim cantidad As Decimal = Decimal.Parse(cant, InvariantCulture)
                    ' SQL BETWEEN includes both ends. The quantity is written with
                    ' InvariantCulture so the SQL gets a dot as its decimal point.
                    If Principal.funcion.Validar_Tabla("CODLISTA", "PRECIO", "CODLISTA = " & TextBox5.Tag & " " & " AND CODPRODUCTO = " & TextBox9.Tag & " AND CODSUCURSAL = " & TextBox17.Tag & " " & " AND (" & cantidad.ToString(InvariantCulture) & " BETWEEN CANTIDADDESDE AND CANTIDADHASTA) " & " AND CODEMPRESA = " & Principal.EmpCodigo & " ---", "", Principal.EmpCodigo) = 0 Then
                        Mensaje("La cantidad no se encuentra en el rango asignado a la Lista " & TextBox5.Text & " ")
                        TextBox5.Focus()
                        Exit Sub
                    End If
                End If
                TxtMoneda29.Text = 0
                ' If the branch gives no price and MODIFICAPRECIO is 0, the lookup is retried with
                ' branch 0. A price that is still 0 only triggers a warning, and the code goes on.
                TxtMoneda4.Text = SugerirPrecio(TextBox9.Tag, TextBox17.Tag, TextBox5.Tag)
                If Principal.MODIFICAPRECIO = 0 And TxtMoneda4.Text = 0 Then
                    TxtMoneda4.Text = SugerirPrecio(TextBox9.Tag, 0, TextBox5.Tag)
                    If TxtMoneda4.Text = 0 Then
                        Mensaje("Atención...El Producto no tiene un Precio Cargado...")
                    End If
                End If
                'pasar a Sql a US
                Dim pre As Decimal = TxtMoneda4.Text
                TxtMoneda4.TextoSQL(TxtMoneda4.Text)
                precioventalista = TxtMoneda4.Text
                'Carga el neto
                Dim dpo As Decimal = TxtMoneda19.Text
                ' Non-exempt clients get the price raised by the percentage in TxtMoneda19 and
                ' rounded to canDecimales places. For example, 100 at 21 gives 121. Exempt clients
                ' get the price divided by TxtMoneda20, so 121 / 1.21 gives 100.
                If Not ClienteExento = 1 Then
                    TxtMoneda4.Text = CDec(Principal.funcion.Ajuste(precioventalista + ((precioventalista * dpo) / 100), canDecimales))
                Else
                    ' A zero divisor is replaced by 1 and written back into the field, which keeps
                    ' the division from failing.
                    If CDec(TxtMoneda20.Text) = 0 Then TxtMoneda20.Text = 1
                    TxtMoneda4.Text = Round(precioventalista / CDec(TxtMoneda20.Text), canDecimales)
                End If
                TxtMoneda4.TextoSQL(TxtMoneda4.Text)
                precioventalista = TxtMoneda4.Text
                ' The line amount is only worked out while cmdGrabar is enabled and a quantity has
                ' been entered.
                If Me.cmdGrabar.Enabled = True And TxtMoneda3.Text <> "" Then
                    Dim cant As Decimal = TxtMoneda3.Text
                    Dim pre2 As Decimal = TxtMoneda4.Text
                    ' With MODIFICAPRECIO = 2, a unit price below the list price is reset to the
                    ' list price and focus returns to the price field.
                    If Principal.MODIFICAPRECIO = 2 Then
                        If pre2 < precioventalista Then
                            Mensaje("No puede ingresar precio menor al precio de lista sugerido")
                            TxtMoneda4.TextoSQL(CStr(precioventalista))
                            TxtMoneda4.Focus()
                        End If
                    End If
                    If Not ClienteExento = 1 Then
                        ' The amount is quantity times price, for example 3 × 121 = 363. It goes
                        ' to TxtMoneda5 when no percentage applies or the client is exempt,
                        ' otherwise to TxtMoneda6, and the other field is set to 0.
                        If TxtMoneda19.Text = 0 Then
                            TxtMoneda5.TextoSQL(CStr(cant * pre2))
                            TxtMoneda6.Text = 0
                        Else
                            TxtMoneda5.Text = 0
                            TxtMoneda6.TextoSQL(CStr(cant * pre2))
                        End If
                    Else
                        TxtMoneda5.TextoSQL(CStr(cant * pre2))
                        TxtMoneda6.Text = 0
                    End If
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' This handler and the ones below are bound to their events but run no code.
    ''' </summary>
    Private Sub TxtMoneda3_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtMoneda3.TextChanged

    End Sub

    Private Sub dgDetalle_Navigate(ByVal sender As Object, ByVal ne As System.Windows.Forms.NavigateEventArgs) Handles dgDetalle.Navigate

    End Sub

    Private Sub RadioButton1_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RadioButton1.CheckedChanged

    End Sub

    Private Sub GroupBox4_Enter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles GroupBox4.Enter

    End Sub

    Private Sub Label31_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Label31.Click

    End Sub

    Private Sub Label21_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Label21.Click

    End Sub

    Private Sub Volcar1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Volcar1.Click

    End Sub

    Private Sub TextBox7_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox7.TextChanged

    End Sub

    Private Sub TextBox21_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox21.TextChanged

    End Sub

    Private Sub TxtMoneda30_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtMoneda30.TextChanged

    End Sub

    Private Sub Label72_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Label72.Click

    End Sub

    Private Sub Borrar1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Borrar1.Click

    End Sub

End Class
End Namespace

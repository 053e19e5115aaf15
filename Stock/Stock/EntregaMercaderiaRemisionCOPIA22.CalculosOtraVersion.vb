' Event handlers for a goods-delivery form: deleting a voucher after a confirmation dialog, a
' check box that marks every row of detEntrega fully delivered, and a quantity check that posts a
' delivery onto row Linea - 1. Pressing Enter in TxtMoneda2 runs Calculos, which reads the sold
' quantity, compares it with the earlier deliveries in aux3 and the new amount, and then either
' rejects the amount or updates CantidadEntregada, Pendientes and TotalEntrega. The fields
' cantVendida, cantEntregada, cantEntrega and cantPendiente are form state that each call of
' Calculos overwrites.
Imports MetroFramework

Namespace stock
Partial Public Class EntregaMercaderia
    Inherits System.Windows.Forms.Form

    Private Sub Borrar2_Click_1(sender As System.Object, e As System.EventArgs)

        ' The dialog is modal, so its DialogResult is read only after the user closes it, and
        ' Dispose runs whichever button was chosen.
        Dim frm As New frmMensaje
        frm.lblMensaje.Text = "Desea eliminar el Comprobante"
        frm.ShowDialog()

        If frm.DialogResult = Windows.Forms.DialogResult.Yes Then

            ' This variant passes TextBox1's text, the literal 3 and TextBox28's text; on success
            ' both detail grids are reloaded and the entry fields are cleared.
            If sentEntregaMercaderia.Eliminar(TextBox1.Text, TextBox25.Tag, 3, Principal.EmpCodigo, TextBox28.Text) = True Then
                Mensaje("Registro eliminado correctamente")
                CargarDetalle()
                CargarDetalleVenta()
                limpiarDetalleEnt()
            Else
                Mensaje("El registro no se ha eliminado")
            End If
        End If

        frm.Dispose()
    End Sub

    Private Sub PictureBox3_Click(sender As System.Object, e As System.EventArgs)

        Dim frm As New frmMensaje
        frm.lblMensaje.Text = "Desea eliminar el Comprobante"
        frm.ShowDialog()

        If frm.DialogResult = Windows.Forms.DialogResult.Yes Then

            ' Val turns a missing or non-numeric tag into 0 before the call.
            If sentEntregaMercaderia.Eliminar(Val(TextBox4.Tag), TextBox25.Tag, 2, Principal.EmpCodigo, 0) = True Then
                Mensaje("Registro eliminado correctamente")
                CargarDetalle()
                CargarDetalleVenta()
                limpiarDetalleEnt()
            Else
                Mensaje("El registro no se ha eliminado")
            End If
        End If

        frm.Dispose()
    End Sub

    Private Sub RadioButton1_CheckedChanged(sender As System.Object, e As System.EventArgs)
        ' Runs on every change, so unchecking the button calls Eliminar just as checking it does.
        Eliminar()
    End Sub

    Private Sub PictureBox1_Click(sender As System.Object, e As System.EventArgs)

        Dim frm As New frmMensaje
        frm.lblMensaje.Text = "Desea eliminar el Comprobante"
        frm.ShowDialog()

        If frm.DialogResult = Windows.Forms.DialogResult.Yes Then

            ' Unlike the other two delete handlers, this one passes TextBox9.Tag with zeros and
            ' reloads only CargarDetalle, not the sale detail.
            If sentEntregaMercaderia.Eliminar(Val(TextBox4.Tag), TextBox9.Tag, 2, 0, 0) = True Then
                Mensaje("Registro eliminado correctamente")
                CargarDetalle()
                limpiarDetalleEnt()
            Else
                Mensaje("El registro no se ha eliminado")
            End If
        End If

        frm.Dispose()
    End Sub

    Private Sub CheckBox1_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles CheckBox1.CheckedChanged

        If CheckBox1.Checked = True Then
            Dim i As Integer
            ' Rows are indexed i - 1 because the loop counts from 1; an empty table runs no
            ' iterations.
            For i = 1 To detEntrega.Rows.Count

                ' The sold quantity is copied into the delivered one so nothing stays pending;
                ' unchecking the box does not undo these values.
                detEntrega.Rows(i - 1).Item("CantidadEntregada") = detEntrega.Rows(i - 1).Item("CantidadVentas")

                detEntrega.Rows(i - 1).Item("Pendientes") = 0

            Next

        ElseIf CheckBox1.Checked = False Then

            TxtMoneda4.Focus()

        End If

    End Sub

    Private Sub Calculos()
        dr = sentEntregaMercaderia.Producto_Ventas(Val(TextBox9.Tag), TextBox1.Text) ' busca cuanto es la cantidad vendida al cliente

        ' An empty sold box is set to 0 and the whole check is skipped, but dr is still closed at
        ' the end.
        If TxtMoneda3.Text = "" Then
            TxtMoneda3.Text = 0 ' y si esta en blanco le asigna con un cero
        Else
            ' If the reader returns several rows, the last CANTIDADVENTA read is kept.
            While dr.Read
                TxtMoneda3.Text = dr.Item("CANTIDADVENTA") ' le asigna la cantidad vendida del cliente
                TxtMoneda3.TextoSQL(TxtMoneda3.Text)
            End While

            If TxtMoneda2.Text = "" Then TxtMoneda2.Text = 0

            cantVendida = CType(TxtMoneda3.Text, Decimal)
            cantEntregada = CType(aux3.Text, Decimal) ' la cantidad entregada
            cantEntrega = CType(TxtMoneda2.Text, Decimal) ' la cantidad a entregar

            cantPendiente = cantVendida - (cantEntrega + cantEntregada) 'cantidad pendiente

            ' With pending p, the right side equals cantVendida when p >= 0 and cantVendida + 2|p|
            ' otherwise, so only over-delivery is rejected: sold 10, delivered 3 and new 8 give p
            ' = -1, and 3 + 1 + 8 = 12 > 10.
            If cantVendida < cantEntregada + Math.Abs(cantPendiente) + cantEntrega Then

                Mensaje("No puede entregar mas de lo que vendio...Verifique!!!")

                TxtMoneda2.Text = 0
                TxtMoneda4.Text = 0
                TxtMoneda3.Text = 0
                TextBox8.Text = ""
                TextBox9.Text = ""
                TextBox10.Text = ""

                ' After the inputs are cleared, the quantity fields are reloaded from the current
                ' row so they match what is stored.
                cantPendiente = CType(detEntrega.Rows(Linea - 1).Item("Pendientes"), Decimal)  ' la cantidad pendiente

                cantEntrega = 0 ' el valor da cero
                cantEntregada = CType(detEntrega.Rows(Linea - 1).Item("CantidadEntregada"), Decimal) ' total entregado

                TxtMoneda2.Focus()

            Else
                ' Sold 10, delivered 3 and new 4 make CantidadEntregada grow by 4, Pendientes 3
                ' and TotalEntrega 7; an amount of zero leaves the row unchanged.
                If cantEntrega > 0 Then
                    detEntrega.Rows(Linea - 1).Item("CantidadEntregada") = detEntrega.Rows(Linea - 1).Item("CantidadEntregada") + cantEntrega
                    ' Pending is the sold quantity minus the earlier deliveries and this one.
                    detEntrega.Rows(Linea - 1).Item("Pendientes") = cantPendiente
                    detEntrega.Rows(Linea - 1).Item("TotalEntrega") = cantEntregada + cantEntrega
                End If
            End If
        End If

        dr.Close()

    End Sub

    Private Sub TxtMoneda2_Validated(sender As System.Object, e As System.EventArgs)

    End Sub

    Private Sub CheckBox1_KeyPress(sender As System.Object, e As System.Windows.Forms.KeyPressEventArgs) Handles CheckBox1.KeyPress

        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        ' 13 is Enter; with the box ticked, focus skips the quantity box and goes to cmdGrabar.
        If KeyAscii = 13 Then
            If CheckBox1.Checked = False Then
                TxtMoneda2.Focus()
            Else
                Me.cmdGrabar.Focus()
            End If
        End If

        ' A null character is swallowed.
        If KeyAscii = 0 Then
            e.Handled = True
        End If

    End Sub

    Private Sub TxtMoneda2_KeyPress(sender As System.Object, e As System.Windows.Forms.KeyPressEventArgs)
        Dim KeyAschar As Short = CShort(Asc(e.KeyChar))
        If KeyAschar = 13 Then

            ' Calculos runs before the focus moves, so the row is updated or the input cleared
            ' first.
            Calculos()

            txtFocus.Text = "linea"
            txtFocus.Focus()

        End If
        If KeyAschar = 0 Then

            e.Handled = True
        End If
    End Sub

    Private Sub Button3_Click(sender As System.Object, e As System.EventArgs) Handles Button3.Click
        ' Shows GroupBox3 and hides RadioButton1, PictureBox3, Borrar2 and Panel2.
        GroupBox3.Visible = True
        RadioButton1.Visible = False
        PictureBox3.Visible = False
        Borrar2.Visible = False
        Panel2.Visible = False
    End Sub

End Class
End Namespace

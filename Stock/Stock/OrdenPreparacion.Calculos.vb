' Checks and fills the quantities to prepare for sale lines on an order-preparation form, using
' the detPreparar table and the form's quantity boxes. Calculos reads the product's sold quantity
' into TxtMoneda3, then rejects a line whose prepared plus to-prepare total exceeds it, restoring
' the row's stored values. The CheckBox2 handler walks every detPreparar row and sets
' CantidadApreparar from pending or sold-minus-delivered quantities, but only on rows whose
' CodUsuario is 0 or UsuCodigo. Linea selects the edited row and is 1-based. Option Compare Text
' makes string = and <> in this file ignore case.
Option Compare Text

Namespace stock
Partial Public Class OrdenPreparacion
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' These hold the edited line's quantities; Calculos fills them from the text boxes and reloads
    ''' them from detPreparar when the check fails.
    ''' </summary>
    Dim cantPendiente As Decimal
    Dim cantVendida As Decimal
    Dim cantPreparada As Decimal
    Dim cantApreparar As Decimal
    ''' <summary>
    ''' Calculos opens this sales reader and closes it in its Finally block.
    ''' </summary>
    Dim dr As SqlClient.SqlDataReader

    Friend WithEvents GroupBox3 As System.Windows.Forms.GroupBox
    Friend WithEvents RadioButton1 As System.Windows.Forms.RadioButton
    Friend WithEvents Borrar2 As System.Windows.Forms.PictureBox
    Friend WithEvents PictureBox3 As System.Windows.Forms.PictureBox

    Private Sub Calculos()
        ' The lookup takes the numeric value of TextBox9's Tag, where Val gives 0 for non-numeric
        ' text, and the product text in TextBox1.
        dr = sentOrdenPreparacion.Producto_Ventas(Val(TextBox9.Tag), TextBox1.Text)

        Try
        ' An empty sold box becomes 0 and is then filled from the sales reader. The reader is
        ' closed below on every path.
        If TxtMoneda3.Text = ("") Then
            TxtMoneda3.Text = 0
        End If
            ' Each row read overwrites the box, so the last CANTIDADVENTA row wins; with no rows
            ' the box keeps its earlier value or 0.
            While dr.Read
                'cantVendida, cantidad de productos que se vendieron
                TxtMoneda3.Text = dr("CANTIDADVENTA")
                TxtMoneda3.TextoSQL(TxtMoneda3.Text)
            End While

            If TxtMoneda2.Text = ("") Then
                TxtMoneda2.Text = 0
            End If

            cantVendida = TxtMoneda3.Text
            cantPreparada = TxtMoneda11.Text
            cantApreparar = TxtMoneda13.Text
            cantPendiente = TextBox12.Text

            ' The prepared amount counts by its absolute value. For example, 10 sold, -3 prepared
            ' and 8 to prepare gives 11, which exceeds 10, so the line is rejected.
            If cantVendida < (Math.Abs(cantPreparada) + cantApreparar) Then
                Mensaje("No puede preparar mas de lo que ha vendido...Verifique!!!")
                limpiarDetalle()
                'Restauro la cantidad a preparar a la anterior a la edicion
                cantPendiente = detPreparar.Rows(Linea - 1)("PendientePreparar")
                cantApreparar = 0
                cantPreparada = detPreparar.Rows(Linea - 1)("CantidadPreparada")
                TxtMoneda13.Focus()
            End If
        Finally
            dr.Close()
        End Try

    End Sub
    ''' <summary>
    ''' This switches the screen to GroupBox3 by hiding the main group, the panel and the picture
    ''' controls, and it clears TextBox34.
    ''' </summary>
    Private Sub Button3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button3.Click
        GroupBox3.Visible = True
        GroupBox1.Visible = False
        RadioButton1.Visible = False
        PictureBox3.Visible = False
        Borrar2.Visible = False
        Panel2.Visible = False
        TextBox34.Text = ""
    End Sub
    Private Sub cmdModificar_Click(sender As Object, e As EventArgs)
        Modificar()
    End Sub
    ''' <summary>
    ''' Printing looks the order up through BuscarXNumeroPreparado.
    ''' </summary>
    Private Sub btnImprimir_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnImprimir.Click
        BuscarXNumeroPreparado()
    End Sub
    Private Sub TextBox5_TextChanged(sender As Object, e As EventArgs) Handles TextBox5.TextChanged
    End Sub
    Private Sub TextBox32_TextChanged(sender As Object, e As EventArgs) Handles TextBox32.TextChanged
    End Sub
    Private Sub TextBox4_TextChanged(sender As Object, e As EventArgs) Handles TextBox4.TextChanged

    End Sub

    Private Sub TxtMoneda13_TextChanged(sender As Object, e As EventArgs) Handles TxtMoneda13.TextChanged

    End Sub
    Private Sub GroupBox1_Enter(sender As Object, e As EventArgs) Handles GroupBox1.Enter

    End Sub

    Private Sub dgDetalle_Navigate(ByVal sender As System.Object, ByVal ne As System.Windows.Forms.NavigateEventArgs) Handles dgDetalle.Navigate

    End Sub

    Private Sub dgDetalle_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles dgDetalle.Validated

    End Sub


    ''' <summary>
    ''' Checking fills the quantity to prepare on qualifying rows. Unchecking sets CantidadApreparar
    ''' to 0 on every row, whatever its CodUsuario.
    ''' </summary>
    Private Sub CheckBox2_CheckedChanged(sender As Object, e As EventArgs) Handles CheckBox2.CheckedChanged
        Dim i As Integer
        If CheckBox2.Checked = True Then
            Dim codUsuario, fila As Integer
            Dim CantidadPreparada As Decimal
            Dim pendienteEntregar As Decimal
            Dim PendientePreparar As Decimal

            Dim total As Integer = detPreparar.Rows.Count
            For fila = 1 To total
                CantidadPreparada = detPreparar.Rows(fila - 1)("CantidadPreparada")
                pendienteEntregar = detPreparar.Rows(fila - 1)("PendienteEntregar")
                PendientePreparar = detPreparar.Rows(fila - 1)("PendientePreparar")
                ' Rows with nothing pending delivery are left unchanged.
                If detPreparar.Rows(fila - 1)("PendienteEntregar") > 0 Then
                    ' When the prepared quantity exceeds what is still pending delivery, the line
                    ' gets sold minus delivered, unless another user holds it. For example, 10 sold
                    ' and 4 delivered gives 6.
                    If CantidadPreparada > pendienteEntregar Then
                        ' Or evaluates both comparisons, and the row changes only when CodUsuario
                        ' is 0 or equals UsuCodigo.
                        If detPreparar.Rows(fila - 1)("CodUsuario") = 0 Or (detPreparar.Rows(fila - 1)("CodUsuario") = UsuCodigo) Then
                            detPreparar.Rows(fila - 1)("CantidadApreparar") = detPreparar.Rows(fila - 1)("CantidadVendida") - detPreparar.Rows(fila - 1)("CantidadEntregada")
                        End If
                    Else
                        ' Rows with nothing pending preparation keep their current values.
                        If detPreparar.Rows(fila - 1)("PendientePreparar") <> 0 Then
                            codUsuario = detPreparar.Rows(fila - 1)("CodUsuario")
                            If detPreparar.Rows(fila - 1)("CodUsuario") = 0 Or (detPreparar.Rows(fila - 1)("CodUsuario") = UsuCodigo) Then
                                ' The row takes its whole pending-to-prepare amount, copies it
                                ' into cantidad, stores what was already prepared in CanTotalPrep
                                ' and sets pendiente to 0. For example, 5 pending gives
                                ' CantidadApreparar 5, cantidad 5 and pendiente 0.
                                detPreparar.Rows(fila - 1)("CantidadApreparar") = detPreparar.Rows(fila - 1)("PendientePreparar")
                                detPreparar.Rows(fila - 1)("cantidad") = detPreparar.Rows(fila - 1)("PendientePreparar")
                                detPreparar.Rows(fila - 1)("CanTotalPrep") = detPreparar.Rows(fila - 1)("CantidadPreparada")
                                detPreparar.Rows(fila - 1)("ULCantidad") = detPreparar.Rows(fila - 1)("ULCantidad")
                                detPreparar.Rows(fila - 1)("pendiente") = 0
                            End If
                        End If
                    End If

                End If
            Next fila
        Else
            Dim total As Integer = detPreparar.Rows.Count
            For i = 1 To total
                detPreparar.Rows(i - 1)("CantidadApreparar") = 0
            Next
        End If
    End Sub

    Private Sub TextBox9_TextChanged(sender As Object, e As EventArgs) Handles TextBox9.TextChanged

    End Sub
End Class
End Namespace

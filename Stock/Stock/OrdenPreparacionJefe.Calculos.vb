' Validates a prepared quantity against the quantity sold for the current product, and handles the
' buttons for the alternate panel and for reprinting the order. Calculos gets sale rows for the
' product from sentOrdenPreparacion, puts the sold amount in TxtMoneda3 and compares it with the
' prepared and to-prepare amounts. If the total is too large, it restores the pending and prepared
' amounts from the matching detPreparar row. Option Compare Text makes the empty-string checks
' case-insensitive.
Option Compare Text

Imports System.Data.SqlClient
Imports System.Math
Imports System.Data


Imports FnFE
Imports Emailer
Imports System.Xml.Serialization


Namespace stock
Partial Public Class OrdenPreparacionJefe
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Working decimals that Calculos fills from the text boxes so the quantities can be compared
    ''' as numbers.
    ''' </summary>
    Dim cantPendiente As Decimal
    Dim cantVendida As Decimal
    Dim cantPreparada As Decimal
    Dim cantApreparar As Decimal

    Friend WithEvents TextBox12 As System.Windows.Forms.TextBox
    Friend WithEvents TxtMoneda2 As TxtMoneda.TxtMoneda
    Friend WithEvents GroupBox3 As System.Windows.Forms.GroupBox
    Friend WithEvents RadioButton1 As System.Windows.Forms.RadioButton
    Friend WithEvents Borrar2 As System.Windows.Forms.PictureBox
    Friend WithEvents PictureBox3 As System.Windows.Forms.PictureBox

#Region "Flujo"

    Private Sub Calculos()
        dr = sentOrdenPreparacion.Producto_Ventas(Val(TextBox9.Tag), TextBox1.Text)
        Try

        If TxtMoneda3.Text = "" Then
            TxtMoneda3.Text = 0
        Else

            ' Each row overwrites the field, so the last row's CANTIDADVENTA is the value checked.
            While dr.Read
                TxtMoneda3.Text = dr.Item("CANTIDADVENTA")
                TxtMoneda3.TextoSQL(TxtMoneda3.Text)
            End While

            If TxtMoneda2.Text = "" Then
                TxtMoneda2.Text = 0
            End If

            ' Implicit String-to-Decimal conversions; non-numeric text throws here, and the
            ' Finally still closes the reader.
            cantVendida = TxtMoneda3.Text
            cantPreparada = TxtMoneda11.Text
            cantApreparar = TxtMoneda13.Text
            cantPendiente = TextBox12.Text

            ' Abs counts the prepared amount as positive even when it is stored negative. Example:
            ' sold 10, prepared -3, to prepare 8 gives 10 < 11, so it is rejected. Sold 10,
            ' prepared 3, to prepare 7 gives 10 < 10, which is false, so it is accepted.
            If cantVendida < Abs(cantPreparada) + cantApreparar Then
                Mensaje("No puede preparar mas de lo que ha vendido...Verifique!!!")
                limpiarDetalle()

                ' The detail row index is Linea - 1, so Linea counts from 1; this restores the
                ' row's saved pending and prepared amounts.
                cantPendiente = detPreparar.Rows(Linea - 1)("PendientePreparar")
                cantApreparar = 0
                cantPreparada = detPreparar.Rows(Linea - 1)("CantidadPreparada")
                TxtMoneda13.Focus()
            End If
        End If

        Finally
        ' Closing the reader in Finally releases it even when a conversion above throws.
        dr.Close()
        End Try
    End Sub

    ''' <summary>
    ''' Shows GroupBox3 and hides the main group, its picture controls and Panel2, then clears
    ''' TextBox34.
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

    ''' <summary>
    ''' Has no Handles clause and an empty body.
    ''' </summary>
    Private Sub cmdModificar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)

    End Sub

    Private Sub btnImprimir_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnImprimir.Click
        ' Reimpresion is set before the status check. Preparado then decides the outcome: an open
        ' order prints, and a finished order only gets a message.
        Reimpresion = 1
        EstadoOrden()

        If Preparado = False Then
            ImprimirComprobante()
        Else
            MessageBox.Show("La orden ya esta terminada no se puede reimprimir")
        End If
    End Sub

#End Region

    ''' <summary>
    ''' Like the handlers that follow, this has an empty body, so the event does nothing here.
    ''' </summary>
    Private Sub TextBox5_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox5.TextChanged

    End Sub

    Private Sub TextBox32_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox32.TextChanged

    End Sub

    Private Sub TextBox4_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox4.TextChanged

    End Sub

    Private Sub TxtMoneda13_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtMoneda13.TextChanged

    End Sub

    Private Sub dgDetEntregas_Navigate(ByVal sender As System.Object, ByVal ne As System.Windows.Forms.NavigateEventArgs)

    End Sub

    Private Sub dgDetVentas_Navigate(ByVal sender As System.Object, ByVal ne As System.Windows.Forms.NavigateEventArgs)

    End Sub

    Private Sub dgDetalle_Navigate(ByVal sender As System.Object, ByVal ne As System.Windows.Forms.NavigateEventArgs) Handles dgDetalle.Navigate

    End Sub

    Private Sub TxtMoneda3_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtMoneda3.TextChanged

    End Sub

    Private Sub TxtMoneda11_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtMoneda11.TextChanged

    End Sub

    Private Sub TxtMoneda12_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtMoneda12.TextChanged

    End Sub
End Class
End Namespace

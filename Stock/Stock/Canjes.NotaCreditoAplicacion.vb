Imports System.Data.SqlClient
Imports vb = Microsoft.VisualBasic
Namespace Stock
Partial Public Class Canjes
    Inherits System.Windows.Forms.Form


#Region " Windows Form Designer generated code "


#End Region

    Public Function Aplicacion() As Boolean
        'CARGA DE DETALLE DE MONTOS A COBRAR
        Dim i, j As Integer
        Dim montocalculo As Decimal
        Dim ncstoqid As Long
        Dim factura As String
        For i = 0 To detOrdenCompra.Rows.Count - 1
            montocalculo = CDec(detOrdenCompra.Rows(i).Item("monto"))
            montocalculo = Math.Round(montocalculo, Candecimales)
            ncstoqid = CLng(detOrdenCompra.Rows(i).Item("codcompra"))
            factura = detOrdenCompra.Rows(i).Item("numero")
            j = funcion.Validar_Tabla("MODALIDADPAGO", "COMPRAS", "CODCOMPRA", ncstoqid, EmpCodigo)
            If j = 0 Then
                Continue For
            End If

            totalSaldoFactura = sentDevolucion.SaldoFactura(ncstoqid)
            If totalSaldoFactura = 0 Then
                factura = factura
                montocalculo = montocalculo
                montocalculo = Math.Round(montocalculo, Candecimales)

                GenerarNotaCredito(montocalculo, factura)
            Else
                If montocalculo < totalSaldoFactura Then
                    factura = factura
                    montocalculo = montocalculo

                    GeneraNotaCreditoAplicandoFactura(montocalculo, factura, CStr(ncstoqid))
                Else
                    If montocalculo > totalSaldoFactura Then

                        montocalculo = Math.Round(((montocalculo - totalSaldoFactura) / CDec(TxtMoneda1.Text)), Candecimales)
                        If Not GenerarNotaCredito(montocalculo, factura) Then Return False
                    End If

                    montocalculo = Math.Round(((totalSaldoFactura) / CDec(TxtMoneda1.Text)), Candecimales)

                    GeneraNotaCreditoAplicandoFactura(montocalculo, factura, CStr(ncstoqid))
                End If

            End If

        Next

        Return True
    End Function
    Public Function GenerarNotaCredito(ByVal importe As Decimal, ByVal numcompra As String) As Boolean
        Dim pagos As New Paganzas
        With pagos
            .Texto()
            .Nuevo()
            .TextBox2.Tag = TextBox1.Tag
            .TextBox2.Text = TextBox1.Text
            .TextBox3.Tag = TextBox11.Tag
            .TextBox3.Text = TextBox11.Text
            .TextBox4.Tag = 250
            .TextBox4.Text = "NC"
            .TextBox5.Text = numcompra
            .TextBox9.Text = Fecha1.FechaCadena
            .TextBox6.Tag = TextBox5.Tag
            .TextBox6.Text = TextBox5.Text
            .TxtMoneda25.TextoSQL(CDec(TxtMoneda1.Text))
            .TxtMoneda26.TextoSQL(CDec(TxtMoneda2.Text))
            .TxtMoneda1.TextoSQL(importe)
            .TxtMoneda3.TextoSQL(importe)
            .TextBox51.Tag = funcion.Validar_Tabla("CODTIPOPAGO", "TIPOPAGO", "NUMTIPOPAGO", "NC", EmpCodigo)
            If .TextBox51.Tag = 0 Then
                Mensaje("Debe definir la Forma de Cobro NC para la Nota de Crédito", WinPopup1)
                Return False
            End If
            .TextBox51.Text = "NC"
            .TextBox50.Tag = TextBox5.Tag
            .TextBox50.Text = TextBox5.Text

            .TxtMoneda5.TextoSQL(CDec(TxtMoneda1.Text))
            .TxtMoneda6.TextoSQL(CDec(TxtMoneda2.Text))
            .TxtMoneda4.TextoSQL(CDec(importe))
            .CheckedListBox1.SetItemChecked(0, False)
            .CheckedListBox1.SetItemChecked(1, False)
            .CheckedListBox1.SetItemChecked(1, True)
            .CheckedListBox1.SelectedIndex = 1
            .TextBox12.Text = "0"
            .AceptaFP()
            .Grabar()
            If Val(.TextBox1.Text) > 0 Then
                .Dispose()
                Return True
            End If
            .Dispose()
            Return False
        End With

    End Function

    Public Function GeneraNotaCreditoAplicandoFactura(ByVal importe As Decimal, ByVal numcompra As String, ByVal codcompra As String) As Boolean
        Dim pagos As New PagoAutomaticoProveedor
        With pagos
            .Texto()
            .Nuevo()
            .TextBox2.Tag = TextBox1.Tag
            .TextBox2.Text = TextBox1.Text
            .TextBox3.Tag = TextBox11.Tag
            .TextBox3.Text = TextBox11.Text
            .TextBox4.Tag = 250
            .TextBox4.Text = "NC"
            .TextBox5.Text = numcompra
            .TextBox9.Text = Fecha1.FechaCadena
            .TextBox6.Tag = TextBox5.Tag
            .TextBox6.Text = TextBox5.Text
            .TxtMoneda25.TextoSQL(CDec(TxtMoneda1.Text))
            .TxtMoneda26.TextoSQL(CDec(TxtMoneda2.Text))
            .TxtMoneda1.TextoSQL(importe)
            .TxtMoneda3.TextoSQL(importe)
            .TextBox51.Tag = funcion.Validar_Tabla("CODTIPOPAGO", "TIPOPAGO", "NUMTIPOPAGO", "NC", EmpCodigo)
            If .TextBox51.Tag = 0 Then
                Mensaje("Debe definir la Forma de Cobro NC para la Nota de Crédito", WinPopup1)
                Return False
            End If
            .TextBox51.Text = "NC"
            .TextBox50.Tag = TextBox5.Tag
            .TextBox50.Text = TextBox5.Text

            .TxtMoneda5.TextoSQL(CDec(TxtMoneda1.Text))
            .TxtMoneda6.TextoSQL(CDec(TxtMoneda2.Text))
            .TxtMoneda4.TextoSQL(CDec(importe))
            .TextBox12.Text = "1"

            .AceptaFP()
            .TextBox1.Tag = codcompra
            .cargaFacturasAplicadas()
            .Grabar()
            If Val(.TextBox1.Text) > 0 Then
                .Dispose()
                Return True
            End If
            .Dispose()
            Return False
        End With

    End Function



    Private Sub TextBox11_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox11.TextChanged

    End Sub


    Private Sub TextBox16_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox16.TextChanged

    End Sub

    Private Sub TxtMoneda7_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtMoneda7.TextChanged

    End Sub

    Private Sub TextBox16_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox16.KeyPress

        If cmdGrabar.Enabled Then
            AgregarOrdenCompra()
        End If

    End Sub


    Private Sub TextBox17_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox17.Validated
        TextBox17.Tag = funcion.Validar_Tabla("CODCOMPRA", "COMPRAS", "NUMCOMPRA", TextBox17.Text, CStr(EmpCodigo & " AND CODCOMPROBANTE = 242  AND CODPROVEEDOR = " & TextBox11.Tag & " "))
        If Val(TextBox17.Tag) = 0 Then
            Mensaje("Factura de Compra no existe", WinPopup1)
            TextBox17.Text = ""
            TextBox17.Focus()
            Exit Sub
        End If


    End Sub




    Private Sub dgOrdenCompra_Navigate(ByVal sender As Object, ByVal ne As System.Windows.Forms.NavigateEventArgs) Handles dgOrdenCompra.Navigate

    End Sub

    Private Sub LinkLabel2_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles LinkLabel2.LinkClicked

    End Sub

    Private Sub TextBox15_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox15.TextChanged

    End Sub

    Private Sub TextBox14_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox14.TextChanged

    End Sub


End Class
End Namespace

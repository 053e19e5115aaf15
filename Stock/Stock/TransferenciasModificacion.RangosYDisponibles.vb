' Handles part of the transfer-editing form: it works out an end code from a start code for the
' current product, builds the code-range text for each transfer line, shows popup messages and
' moves focus with the keyboard. TextBox9_Validated and CapturarRangos both set and then clear
' RowFilter on the shared detTarjeta view, so each leaves it unfiltered for later code.
Namespace Stock
Partial Public Class TransferenciasModificacion
    Inherits System.Windows.Forms.Form
#Region "Declaracion de Tablas"
#End Region
#Region "Modificacion"
    Private Sub TextBox9_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox9.Validated
        Dim CantidadTarjeta As Decimal = 0
        Dim CantidadTpy As Decimal = 0
        ' Runs only when a start value is entered and the end box is still empty, so an end value
        ' that was already typed or derived is never overwritten.
        If TextBox9.Text.Trim.Length > 0 And TextBox20.Text.Trim.Length = 0 Then

            If IsNumeric(TextBox9.Text.Trim) Then

                ' Both views are narrowed to the product held in TextBox6.Tag, and the filters are
                ' reset right after counting so other code sees all rows.
                detTarjeta.DefaultView.RowFilter = "CodProducto = " & TextBox6.Tag & " "
                detTpy.DefaultView.RowFilter = "CodProducto = " & TextBox6.Tag & " "

                If Not detTarjeta.DefaultView.Count = 0 Then
                    For i As Long = 0 To detTarjeta.DefaultView.Count - 1
                        CantidadTarjeta += detTarjeta.DefaultView(i)("Cantidad")
                    Next
                    If Not detTpy.DefaultView.Count <= 0 Then
                        If detTpy.DefaultView.Count < CantidadAux Then
                            CantidadTpy = detTpy.DefaultView.Count - CantidadTarjeta
                        End If
                    End If

                End If
                detTarjeta.DefaultView.RowFilter = ""
                detTpy.DefaultView.RowFilter = ""

                ' The end value is the start plus CantidadAux - 1, minus the units already used,
                ' and if that offset is negative the end equals the start. For example, start
                ' "00150" with CantidadAux 10 and no card rows gives 150 + 9 = 159.
                If CantidadAux - 1 - CantidadTarjeta - CantidadTpy < 0 Then

                    TextBox20.Text = CDec(TextBox9.Text)
                Else

                    TextBox20.Text = CDec(TextBox9.Text) + (CantidadAux - 1 - CantidadTarjeta - CantidadTpy)
                End If
                ' CDec drops leading zeros, so zeros are put in front until the end matches the
                ' start's length, turning 159 into "00159"; a longer result is left as it is.
                If TextBox20.Text.Trim.Length <> TextBox9.Text.Trim.Length Then
                    For i As Long = 1 To TextBox9.Text.Trim.Length - TextBox20.Text.Trim.Length
                        TextBox20.Text = "0" & TextBox20.Text
                    Next
                End If
            End If
        End If
    End Sub
    Public Function CapturarRangos() As String
        Dim Rangos As String = ""
        '*****Solo Tarjeta
        If detTarjeta.Rows.Count = 0 Then
            Rangos = "0"

        End If
        '********************
        Rangos = ""
        For i As Long = 0 To detTransferencias.Rows.Count - 1
            ' The filter only tests whether this product has card rows; the loop below walks the
            ' unfiltered Rows and matches the product itself.
            detTarjeta.DefaultView.RowFilter = "CodProducto = " & detTransferencias.Rows(i)("CodProducto") & " "

            If Not detTarjeta.DefaultView.Count <= 0 Then
                detTarjeta.DefaultView.RowFilter = ""

                For j As Long = 0 To detTarjeta.Rows.Count - 1

                    If detTransferencias.Rows(i)("CodProducto") = detTarjeta.Rows(j)("CodProducto") Then

                        Rangos = Rangos & detTarjeta.Rows(j)("DesdeCodigo") & " / " & detTarjeta.Rows(j)("HastaCodigo") & Space(2) & " -- " & Space(2)
                    End If
                Next

            Else
                detTarjeta.DefaultView.RowFilter = ""
            End If

            ' The ranges reach the caller through this column: each transfer line gets its own
            ' text, such as "1 / 5  --  ", and the accumulator is cleared so ranges do not carry
            ' over to the next line.
            detTransferencias.Rows(i)("Rangos") = Rangos
            Rangos = ""
        Next
        Return Rangos
    End Function
    ''**************************************************************************************
    Private Sub Mensajes(ByVal Mensajes_desplegar As String)
        ' The text "0" means there is nothing to show, so no popup appears.
        If Mensajes_desplegar <> "0" Then
            WinPopup1.WinPopupTitulo = "ElriVo"
            WinPopup1.WinPopupMensaje = Mensajes_desplegar
            WinPopup1.WinPopupAutoHide = True
            WinPopup1.WinPopupGosthSpeed = 25
            WinPopup1.WinPopupAutoShow = True
            WinPopup1.WinPopupGosth = True
        End If
    End Sub
    Private Sub cmddisponible_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmddisponible.Click
        CargarTarjetasTpyModificacion(1)
    End Sub
    Private Sub cmdEquipoDisponible_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdEquipoDisponible.Click
        CargarDsnBinds(1)
    End Sub
    Private Sub TextBox11_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox11.KeyDown
        Select Case e.KeyCode
            Case Keys.Down
                TextBox6.Focus()
            Case Keys.Up
                TxtMoneda2.Focus()
        End Select
    End Sub

    Private Sub TextBox11_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox11.KeyPress
        Dim tecla As Short = Asc(e.KeyChar)
        ' Enter moves to TextBox6, which matches the Down arrow in the KeyDown handler.
        If tecla = Keys.Enter Then
            TextBox6.Focus()
        End If
        If tecla = 0 Then
            e.Handled = True
        End If
    End Sub
#End Region
End Class
End Namespace

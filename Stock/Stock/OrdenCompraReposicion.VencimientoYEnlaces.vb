' Loads the selected record's product expirations into a grid, switches between the order and
' expiration panels, and guards the automatic generation of excess-withdrawal transfers.
' Expiration rows are copied field by field into form-level variables before each call that builds
' the grid's table, and the transfer step first asks the database whether this replenishment
' already has purchase orders.
Namespace Stock
Partial Public Class OrdenCompraReposicion
    Inherits System.Windows.Forms.Form
    Private Sub AsignarDataBindsVencimiento()
        dtVencimiento.Rows.Clear()
        Dim i As Integer
        Try
            ' A non-numeric Tag makes CLng throw; the Catch shows the error and Finally still
            ' rebuilds the grid.
            dtVencimiento = Me.SentEstadistico.DsRecorrerVcto8meses(CLng(TextBox9.Tag))
            detVencimiento.Rows.Clear()
            For i = 0 To dtVencimiento.Rows.Count - 1
                ' These four fields hold the current row's values while makedatasetVencimiento
                ' runs, once per row.
                codproductoVEN = dtVencimiento.Rows(i).Item("CODPRODUCTO")
                sucursalVEN = dtVencimiento.Rows(i).Item("SUCURSAL")
                cantidadVEN = dtVencimiento.Rows(i).Item("CANTIDAD")
                vencimientoVEN = dtVencimiento.Rows(i).Item("FECHAVCTO")
                makedatasetVencimiento()
            Next

        Catch ex As Exception
            MsgBox(ex.ToString)
        Finally
            ' Finally runs on success or failure, so the grid always reflects whatever
            ' detVencimiento holds.
            MakeStyleVencimiento()
            If detVencimiento.Rows.Count <> 0 Then
                dgVencimientos.DataSource = detVencimiento
                Dim fila As Integer = detVencimiento.Rows.Count - 1
                ' Selects the first row's first column.
                Dim ColDS As New DataGridCell(0, 0)
                Me.dgVencimientos.CurrentCell = ColDS
            Else
                ' With no rows, styles and binding are removed so no stale data stays visible.
                dgVencimientos.TableStyles.Clear()
                dgVencimientos.DataSource = Nothing
            End If
        End Try
    End Sub

    Private Sub dgDetalle_Navigate(ByVal sender As Object, ByVal ne As System.Windows.Forms.NavigateEventArgs) Handles dgDetalle.Navigate

    End Sub
    Private Sub PnVcto_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles PnVcto.Paint

    End Sub

    Private Sub PnOrden_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles PnOrden.Paint

    End Sub

    Private Sub LinkLabel2_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles LinkLabel2.LinkClicked
        ' The two links toggle the panels so only one is visible at a time.
        Me.PnOrden.Visible = True
        Me.PnVcto.Visible = False
    End Sub

    Private Sub LinkLabel3_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles LinkLabel3.LinkClicked
        Me.PnOrden.Visible = False
        Me.PnVcto.Visible = True
    End Sub

    Private Sub TxtMoneda3_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtMoneda3.TextChanged

    End Sub

    Private Sub LinkLabel8_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles LinkLabel8.LinkClicked
        Dim rsTransfGen As String
        rsTransfGen = funcion.ExecuteScalar("SELECT MAX(CODORDENCOMPRA) FROM ORDENREPOSICIONDETALLE RD " & vbCrLf & _
        "INNER JOIN ORDENREPOSICION REP ON REP.CODREPOSICION = RD.CODREPOSICION " & vbCrLf & _
        "WHERE REP.NUMREPOSICION = '" & Replace(TextBox5.Text, "'", "''") & "' ")
        ' A non-empty result means the replenishment already has a purchase order, so transfers
        ' are not generated again.
        If rsTransfGen <> "" Then
            Mensaje("Ya se han generado las transferencias de retiro de excesos.", Me.WinPopup1)
        Else
            If MsgBox("¿Desea Retirar los excesos de las sucursales?", MsgBoxStyle.YesNo Or MsgBoxStyle.Question, "Orden de Compra") = MsgBoxResult.Yes Then
                GenerarTransferenciaAut()
            End If
        End If
    End Sub

End Class
End Namespace

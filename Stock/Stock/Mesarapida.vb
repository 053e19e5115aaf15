Namespace Stock
''' <summary>
''' Mesa rápida: the table (a customer, by its number; '*' searches) that the quick table screens
''' (MesaDetalleRapida, DetalleMesaRapida2) serve next. A free table is opened for the waiter
''' chosen (its estimate, as MesaDetalle opens one); Aceptar leaves the table in dmHabilitada,
''' which stays Nothing when the dialog is closed without one.
''' </summary>
Public Class Mesarapida
    Inherits System.Windows.Forms.Form

    Public dmHabilitada As DetalleMesa
    Friend WithEvents txtMesa As New TextBox With {.Location = New Point(90, 20), .Size = New Size(80, 20), .TabIndex = 0}
    Friend WithEvents txtMozo As New TextBox With {.Location = New Point(90, 50), .Size = New Size(80, 20), .TabIndex = 1}
    Friend WithEvents cmdAceptar As New Button With {.Text = "&Aceptar", .Location = New Point(90, 85), .Size = New Size(90, 26), .TabIndex = 2}
    Private ReadOnly lblMesa As New Label With {.Location = New Point(180, 23), .AutoSize = True}
    Private ReadOnly lblMozo As New Label With {.Location = New Point(180, 53), .AutoSize = True}

    Public Sub New()
        MyBase.New()
        Text = "Mesa Rápida"
        ClientSize = New Size(420, 125)
        StartPosition = FormStartPosition.CenterParent
        Controls.AddRange(New Control() {New Label With {.Text = "Mesa", .Location = New Point(20, 23), .AutoSize = True}, txtMesa, lblMesa,
                                         New Label With {.Text = "Mozo", .Location = New Point(20, 53), .AutoSize = True}, txtMozo, lblMozo, cmdAceptar})
        AcceptButton = cmdAceptar
        Vincular(txtMesa, lblMesa, "CLIENTES", "APELLIDO", "CODCLIENTE", "NUMCLIENTE", "Buscar Mesa")
        Vincular(txtMozo, lblMozo, "VENDEDOR", "DESVENDEDOR", "CODVENDEDOR", "NUMVENDEDOR", "Buscar Mozo")
    End Sub

    Protected Overrides Sub OnShown(ByVal e As EventArgs)
        MyBase.OnShown(e)
        dmHabilitada = Nothing
    End Sub

    Private Sub cmdAceptar_Click(ByVal sender As Object, ByVal e As EventArgs) Handles cmdAceptar.Click
        If Val(txtMesa.Tag) = 0 Then
            MsgBox("Debe seleccionar una Mesa", MsgBoxStyle.Information, Text)
            Exit Sub
        End If
        Dim dm As DetalleMesa = DetalleMesa.DeCliente(CLng(txtMesa.Tag))
        If dm.getEstado Then
            If Val(txtMozo.Tag) = 0 Then
                MsgBox("Debe seleccionar un Mozo", MsgBoxStyle.Information, Text)
                Exit Sub
            End If
            dm.Presupuesto = New SentPresupuesto.Presupuesto().GenerarPresupuestoParaMesa(UsuCodigo, EmpCodigo, SucCodigo, dm.ClienteCodigo, CLng(txtMozo.Tag))
            If dm.Presupuesto = 0 Then
                MsgBox("No se puede inicializar la Mesa " & dm.NombreMesa, MsgBoxStyle.Critical, Text)
                Exit Sub
            End If
            dm.Mozo = lblMozo.Text
        End If
        dmHabilitada = dm
        DialogResult = DialogResult.OK
    End Sub
End Class
End Namespace

Namespace Stock
''' <summary>
''' The confirmation of a process that lists what it will change: the caller puts the notice, the
''' question and the rows in dgSaldo; Aceptar answers OK and Cancelar (or Escape) Cancel.
''' </summary>
Partial Public Class frmConfirmaIntegracion

    ''' <summary>The grid lists the rows read only, its columns 120 pixels wide.</summary>
    Public Sub MakeStyleSaldo()
        dgSaldo.ReadOnly = True
        dgSaldo.AllowNavigation = False
        dgSaldo.PreferredColumnWidth = 120
    End Sub

    ''' <summary>Shows the rows of a process's preview, only to be read, under its title and notice.</summary>
    Public Shared Sub Consultar(ByVal titulo As String, ByVal atencion As String, ByVal filas As DataTable)
        Dim consulta As New frmConfirmaIntegracion
        consulta.Text = titulo
        consulta.lblAtencion.Text = atencion
        consulta.dgSaldo.CaptionText = titulo
        consulta.MakeStyleSaldo()
        consulta.dgSaldo.DataSource = filas
        consulta.cmdCancelar.Visible = False
        consulta.ShowDialog()
        consulta.Dispose()
    End Sub

End Class
End Namespace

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

End Class
End Namespace

Namespace Stock
Partial Class Debitos2
    Inherits System.Windows.Forms.Form

    Private WithEvents myDataGrid As System.Windows.Forms.DataGrid
    Private WithEvents mydatagrid2 As System.Windows.Forms.DataGrid

End Class
End Namespace

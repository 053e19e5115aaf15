Namespace stock
Partial Class VentaUnif_Anticipo_2023_para_probar
    Inherits System.Windows.Forms.Form

End Class
End Namespace

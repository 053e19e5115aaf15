Namespace Stock
Partial Module Principal

    ''' <summary>The labour product (VENTASCONFIG.MANOOBRA) under which the sale-change screen invoices a work order's labour; 0 while none is set.</summary>
    Public MANOOBRA As Int64

    ''' <summary>The sales settings that the sale-change screen (Ventas_modifica) reads: ConfiguracionVenta's, and the labour product.</summary>
    Public Sub CargarVentasConfig()
        ConfiguracionVenta()
        MANOOBRA = CLng(Val(funcion.Descripcion_Tabla("ISNULL(MANOOBRA, 0)", "VENTASCONFIG", "CODEMPRESA", EmpCodigo, EmpCodigo)))
    End Sub

End Module
End Namespace

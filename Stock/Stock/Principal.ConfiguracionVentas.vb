Namespace Stock
Partial Module Principal

    ''' <summary>The labour product (VENTASCONFIG.MANOOBRA) under which the sale-change screen invoices a work order's labour; 0 while none is set.</summary>
    Public MANOOBRA As Int64

    ''' <summary>The sales settings that the sale-change screen (Ventas_modifica) reads: ConfiguracionVenta's, and the labour product.</summary>
    Public Sub CargarVentasConfig()
        ConfiguracionVenta()
        MANOOBRA = CLng(Val(funcion.Descripcion_Tabla("ISNULL(MANOOBRA, 0)", "VENTASCONFIG", "CODEMPRESA", EmpCodigo, EmpCodigo)))
    End Sub

    ''' <summary>The surcharge (%) of a sale on credit (VENTASCONFIG.PORCENRECARGOCREDITO), which the warehouse sales screen adds to a credit sale's prices; 0 while none is set.</summary>
    Public ReadOnly Property PORCENRECARGOCREDITO As Decimal
        Get
            Return CDec(Val(funcion.Descripcion_Tabla("ISNULL(PORCENRECARGOCREDITO, 0)", "VENTASCONFIG", "CODCONFIG", 1, EmpCodigo)))
        End Get
    End Property

    ''' <summary>Whether the sales apply the promotions of the day (VENTASCONFIG.DIAPROMO, not 0): only then the sales screens look a product's promotion up.</summary>
    Public ReadOnly Property diapromo As Integer
        Get
            Return CInt(Val(funcion.Descripcion_Tabla("ISNULL(DIAPROMO, 0)", "VENTASCONFIG", "CODCONFIG", 1, EmpCodigo)))
        End Get
    End Property

End Module
End Namespace

Namespace Stock
Partial Module Principal

    ''' <summary>The keys that the number boxes take: the digits, Enter and Backspace.</summary>
    Public Const StringNumeros As String = "0123456789" & vbCr & vbBack

    ''' <summary>The manager's commission rate that the point-of-sale sales store (PORCCOMIENC); no setting gives one, so 0.</summary>
    Public PorcenEnc As Decimal

    ''' <summary>
    ''' The branch of this machine's cash register (NumCaja), as VentasMinoristasCaja reads it: the
    ''' point-of-sale screens search and list the sales of that branch.
    ''' </summary>
    Public ReadOnly Property CodSucursalCaja As Long
        Get
            Return CLng(Val(New Funcion.Funcion().Descripcion_Tabla("CODSUCURSAL", "CAJA", "NUMCAJA", NumCaja, EmpCodigo)))
        End Get
    End Property

    ''' <summary>The number of the seller of the table being invoiced (its estimate's seller), which MesaFactura sets before it opens the quote-sale screen.</summary>
    Public numvendedormesa As String = ""

End Module
End Namespace

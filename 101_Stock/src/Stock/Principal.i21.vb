Namespace Stock
Partial Module Principal

    ''' <summary>
    ''' The period in which vouchers may be dated (its first and last day, dd/mm/yyyy), which the
    ''' purchase, return and digitizing screens check their dates against; "0" while none is set,
    ''' which they answer with "No se cuenta con el periodo de validez de comprobantes".
    ''' </summary>
    Public PERIODO1 As String = "0", PERIODO2 As String = "0"

    ''' <summary>
    ''' The scanned-image database (BD.BDIMAGEN, Total_Producto.xml) as a prefix of its tables in a
    ''' query on the main one: nothing when both are one database, else "[catalog].dbo.".
    ''' </summary>
    Public ReadOnly Property DBImagen As String
        Get
            Dim imagen As New SqlClient.SqlConnectionStringBuilder(New BD.BDIMAGEN().Conect)
            If imagen.ConnectionString = New SqlClient.SqlConnectionStringBuilder(New BD.ABD().Conect).ConnectionString Then Return ""
            Return "[" & imagen.InitialCatalog & "].dbo."
        End Get
    End Property

    ''' <summary>The enabling of the credit note's numbering (DETPC.HABTIMBRADO) that DevolucionNeta reads for its printing.</summary>
    Public HabTimbrado As String

    ''' <summary>
    ''' The product lines of the telephone stores' goods, which their screens treat apart: the cards
    ''' (TARJETAS, with the express top-up product CARGAEXPRES), the equipment by ESN and the SIM cards;
    ''' "0" while none is set.
    ''' </summary>
    Public TARJETAS As String = "0", ESN As String = "0", SIMCARD As String = "0", CARGAEXPRES As String = "0"

End Module
End Namespace

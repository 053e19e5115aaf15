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

    ''' <summary>
    ''' The point of issue of the self-printed vouchers (AUI, 310), beside PuntoExpedicion: the key
    ''' PuntoExpedicion2 of ElriVo.xml's Usuario section.
    ''' </summary>
    Public PuntoExpedicion2 As String = ""

    ''' <summary>
    ''' The customer's valid mail addresses joined with commas (EMAIL, EMAIL2, EMAILSET), as GetCorreos
    ''' gives them; "" when there is none, said in a message only when avisar.
    ''' </summary>
    Public Function GetCorreosOrden2(ByVal codCliente As Object, ByVal avisar As Boolean) As String
        Dim correos = funcion.GetCorreos(codCliente).Rows.Cast(Of DataRow).Select(Function(fila) CStr(fila(0))).Where(Function(c) funcion.IsValidEmail(c)).ToArray
        If correos.Length = 0 AndAlso avisar Then MsgBox("El cliente no posee una direccion de correo válida", MsgBoxStyle.Information)
        Return String.Join(",", correos)
    End Function

    ''' <summary>1 while the earlier debit screen (DebitosMod) has its payment dialog open to change a note's payment.</summary>
    Public _FORCOBRO As Integer

End Module
End Namespace

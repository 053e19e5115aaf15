Imports System.Data.SqlClient

Namespace SentInformes
''' <summary>
''' The printed copies of the delivery screens and of the remission that the sales screens print.
''' </summary>
Partial Public Class Informes

    ''' <summary>
    ''' The remission of a sale (impRemision): Cabecera holds company, branch, the sale's number and
    ''' date, customer, RUC and address (Campo1-7); Detalle a row a line of the Remision dialog's
    ''' table (detRemision) not marked deleted: code and description (Campo1-2) and the quantity
    ''' sent (Numero1), rounded to canDecimales.
    ''' </summary>
    Public Function ImpRemision(ByVal esquema As String, ByVal codEmpresa As Long, ByVal desEmpresa As String, ByVal codSucursal As Long, ByVal desSucursal As String,
                                ByVal codVenta As Long, ByVal canDecimales As Integer, ByVal detRemision As DataTable) As DataSet
        Dim ds As New DataSet("DsBalance")
        If Not String.IsNullOrEmpty(esquema) AndAlso IO.File.Exists(esquema) Then ds.ReadXmlSchema(esquema)
        Dim cn As SqlConnection = ser.Abrir
        Try
            Llenar(ds, "Cabecera", New SqlCommand("SELECT @EMPRESADES AS Campo1, @SUCURSALDES AS Campo2, RTRIM(V.NUMVENTA) AS Campo3, CONVERT(VARCHAR(10), V.FECHAVENTA, 103) AS Campo4, " &
                "RTRIM(ISNULL(C.APELLIDO, '')) + ' ' + RTRIM(ISNULL(C.NOMBRE, '')) AS Campo5, RTRIM(ISNULL(C.RUC, '')) AS Campo6, RTRIM(ISNULL(C.DIRECCION, '')) AS Campo7 " &
                "FROM VENTAS V LEFT JOIN CLIENTES C ON C.CODCLIENTE = V.CODCLIENTE WHERE V.CODVENTA = @CODIGO AND V.CODEMPRESA = @EMPRESA", cn),
                codVenta, codEmpresa, desEmpresa, desSucursal, canDecimales, New String() {})
        Finally
            ser.Cerrar(cn)
        End Try
        If Not ds.Tables.Contains("Detalle") Then ds.Tables.Add("Detalle")
        Dim det As DataTable = ds.Tables("Detalle")
        For Each c As String In {"Campo1", "Campo2"}
            If Not det.Columns.Contains(c) Then det.Columns.Add(c, GetType(String))
        Next
        If Not det.Columns.Contains("Numero1") Then det.Columns.Add("Numero1", GetType(Decimal))
        For Each linea As DataRow In detRemision.Rows
            If Val(linea("Eliminado") & "") = 1 Then Continue For
            Dim d As DataRow = det.NewRow
            d("Campo1") = linea("Codigo") & ""
            d("Campo2") = linea("Descripcion") & ""
            d("Numero1") = Math.Round(Valor(linea("Cantidad")), canDecimales)
            det.Rows.Add(d)
        Next
        Return ds
    End Function

End Class
End Namespace

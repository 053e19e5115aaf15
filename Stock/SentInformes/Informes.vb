' Builds the dataset for the minimum-stock report. InfStockMinimo puts together one SQL text, adds
' a restock filter and the caller's condition text, binds the session company and the screen's
' filter labels as parameters, and fills one DataSet table. The connection comes from ser.Abrir
' and goes back through ser.Cerrar in a Finally block. empCodigo and empDescripcion must be set
' before the call, and each call overwrites the shared sql and cnn fields.
Imports System.Data.SqlClient

Namespace SentInformes
''' <summary>
''' The data of the program's reports: each Inf* function returns the rows that its report
''' (Reportes.*) prints, for the company of the session (empCodigo), with the filter texts of the
''' screen as columns for the report's header.
''' </summary>
Public Class Informes
    Public empCodigo As Long
    Public empDescripcion As String

    ''' <summary>
    ''' Rebuilt from scratch at the start of the query, then extended by the filter and the caller's
    ''' condition.
    ''' </summary>
    Dim sql As String
    Dim ser As New BD.ABD
    Dim cnn As SqlConnection

    ''' <summary>
    ''' Products of each branch at or below their minimum stock (Reposicion "Todos"), or with no
    ''' stock left ("Faltante"), for Reportes.StockMinimo. The condition is the screen's: ranges of
    ''' branch (S.NUMSUCURSAL), group (R.NUMRUBRO), brand (MC.NUMMARCA) and product
    ''' (P.CODIGOBARRA). rubro and marca are 1 when the report groups by them.
    ''' </summary>
    Public Function InfStockMinimo(ByVal fecha As String, ByVal desdeSucursal As String, ByVal hastaSucursal As String, ByVal desdeRubro As String, ByVal hastaRubro As String, _
                                   ByVal desdeProducto As String, ByVal hastaProducto As String, ByVal desSucursalDesde As String, ByVal desSucursalHasta As String, _
                                   ByVal desRubroDesde As String, ByVal desRubroHasta As String, ByVal desMarcaDesde As String, ByVal desMarcaHasta As String, _
                                   ByVal desProductoDesde As String, ByVal desProductoHasta As String, ByVal producto1 As String, ByVal producto2 As String, ByVal producto3 As String, _
                                   ByVal condicion As String, ByVal rubro As Byte, ByVal marca As Byte, ByVal reposicion As String) As DataSet
        ' FALTANTE is the minimum minus the quantity on hand, with missing values read as 0. For
        ' example, minimum 10 and quantity 3 give 7.
        sql = "SELECT S.NUMSUCURSAL, RTRIM(S.DESSUCURSAL) AS DESSUCURSAL, ISNULL(R.NUMRUBRO, '') AS NUMRUBRO, ISNULL(RTRIM(R.DESRUBRO), '') AS DESRUBRO, " &
              "ISNULL(MC.NUMMARCA, '') AS NUMMARCA, ISNULL(RTRIM(MC.DESMARCA), '') AS DESMARCA, P.CODIGOBARRA, RTRIM(P.DESPRODUCTO) AS DESPRODUCTO, " &
              "ISNULL(PS.CANTIDAD, 0) AS CANTIDAD, ISNULL(P.STOCKMINIMO, 0) AS STOCKMINIMO, ISNULL(P.STOCKMINIMO, 0) - ISNULL(PS.CANTIDAD, 0) AS FALTANTE, " &
              "@EMPRESADES AS EMPRESA, @FECHA AS FECHA, @DESDESUCURSAL AS DESDESUCURSAL, @HASTASUCURSAL AS HASTASUCURSAL, @DESDERUBRO AS DESDERUBRO, @HASTARUBRO AS HASTARUBRO, " &
              "@DESDEMARCA AS DESDEMARCA, @HASTAMARCA AS HASTAMARCA, @DESDEPRODUCTO AS DESDEPRODUCTO, @HASTAPRODUCTO AS HASTAPRODUCTO, " &
              "@PRODUCTO1 AS PRODUCTO1, @PRODUCTO2 AS PRODUCTO2, @PRODUCTO3 AS PRODUCTO3, @RUBRO AS AGRUPARUBRO, @MARCA AS AGRUPAMARCA, @REPOSICION AS REPOSICION " &
              "FROM PRODUCTOSUCURSAL PS INNER JOIN PRODUCTOS P ON P.CODPRODUCTO = PS.CODPRODUCTO " &
              "INNER JOIN SUCURSAL S ON S.CODSUCURSAL = PS.CODSUCURSAL " &
              "LEFT JOIN RUBRO R ON R.CODRUBRO = P.CODRUBRO LEFT JOIN MARCA MC ON MC.CODMARCA = P.CODMARCA " &
              "WHERE P.CODEMPRESA = @EMPRESA AND S.CODEMPRESA = @EMPRESA "
        If reposicion = "Faltante" Then
            sql = sql & "AND ISNULL(PS.CANTIDAD, 0) <= 0 "
        Else
            sql = sql & "AND ISNULL(PS.CANTIDAD, 0) <= ISNULL(P.STOCKMINIMO, 0) "
        End If
        ' condicion is pasted in raw after the WHERE clause and before ORDER BY. For the SQL to be
        ' valid, it must be empty or continue the WHERE clause, for example with "AND ...".
        sql = sql & condicion & " ORDER BY S.NUMSUCURSAL, P.CODIGOBARRA"
        cnn = ser.Abrir
        Try
            Dim cmd As New SqlCommand(sql, cnn)
            cmd.Parameters.AddWithValue("@EMPRESA", empCodigo)
            ' Appending "" turns Nothing into an empty string, so the parameter always gets a
            ' string value.
            cmd.Parameters.AddWithValue("@EMPRESADES", empDescripcion & "")
            cmd.Parameters.AddWithValue("@FECHA", fecha & "")
            ' Each label joins the code and its description. "3" with "Centro" gives "3 Centro",
            ' and an empty description trims to just "3".
            cmd.Parameters.AddWithValue("@DESDESUCURSAL", (desdeSucursal & " " & desSucursalDesde).Trim)
            cmd.Parameters.AddWithValue("@HASTASUCURSAL", (hastaSucursal & " " & desSucursalHasta).Trim)
            cmd.Parameters.AddWithValue("@DESDERUBRO", (desdeRubro & " " & desRubroDesde).Trim)
            cmd.Parameters.AddWithValue("@HASTARUBRO", (hastaRubro & " " & desRubroHasta).Trim)
            ' The brand labels carry only the descriptions, unlike the branch, group and product
            ' labels.
            cmd.Parameters.AddWithValue("@DESDEMARCA", desMarcaDesde & "")
            cmd.Parameters.AddWithValue("@HASTAMARCA", desMarcaHasta & "")
            cmd.Parameters.AddWithValue("@DESDEPRODUCTO", (desdeProducto & " " & desProductoDesde).Trim)
            cmd.Parameters.AddWithValue("@HASTAPRODUCTO", (hastaProducto & " " & desProductoHasta).Trim)
            cmd.Parameters.AddWithValue("@PRODUCTO1", producto1 & "")
            cmd.Parameters.AddWithValue("@PRODUCTO2", producto2 & "")
            cmd.Parameters.AddWithValue("@PRODUCTO3", producto3 & "")
            ' The grouping flags are returned as AGRUPARUBRO and AGRUPAMARCA. Like every header
            ' column, they repeat on each row.
            cmd.Parameters.AddWithValue("@RUBRO", rubro)
            cmd.Parameters.AddWithValue("@MARCA", marca)
            cmd.Parameters.AddWithValue("@REPOSICION", reposicion & "")
            Dim ds As New DataSet
            Dim da As New SqlDataAdapter(cmd)
            da.Fill(ds, "StockMinimo")
            Return ds
        Finally
            ' Runs even when building the command or Fill throws, so the connection is always
            ' handed back.
            ser.Cerrar(cnn)
        End Try
    End Function
End Class
End Namespace

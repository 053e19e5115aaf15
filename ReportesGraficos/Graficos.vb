' Builds the DataSets for two ranking reports: sellers ranked by profit and products ranked by
' units sold. The constructor finds DsInforme.xsd beside the application. Each report method then
' clears the shared ds, loads that schema and runs a SQL TOP query built from its arguments. It
' copies every result row into the Detalle table and ends by adding one Cabecera row that
' describes the filters and the title. Set empCodigo and empDescripcion before calling either
' method: the query filters by the first, and the header prints the second.
Imports System.Data.SqlClient
Imports Funcion
Imports BD

Public Class Graficos

    Private objFuncion As New Funcion.Funcion
    Private sistema As New Funcion.Sistema
    Private ser As New BD.ABD
    Private sqlc As New SqlConnection
    Private sqlc1 As New SqlConnection
    Private cmd As New SqlCommand
    Private cmd1 As New SqlCommand
    Private myTrans As SqlTransaction
    Private sql As String
    ''' <summary>
    ''' Both report methods reuse this one DataSet. Each call clears it and returns the same
    ''' instance, so a DataSet taken earlier from this object is emptied and refilled by the next
    ''' call.
    ''' </summary>
    Private ds As New DataSet("INFORME")
    Private dr As SqlDataReader
    Private drDias As SqlDataReader
    Private da As SqlDataAdapter
    Private row As DataRow
    ''' <summary>
    ''' Full path of DsInforme.xsd, fixed in the constructor and read by each report call.
    ''' </summary>
    Private direccion As String
    ''' <summary>
    ''' Concatenated into each WHERE clause as the company filter; it stays 0 until the caller
    ''' assigns it.
    ''' </summary>
    Public empCodigo As Long
    Public empDescripcion As String

    Public Sub New()

        Try
            direccion = sistema.AppPath(False)
            Dim c As String
            ' When the last three characters are bin, the last four (the separator plus bin) are
            ' dropped, so C:\App\bin becomes C:\App before the schema name is appended. A path
            ' shorter than three characters makes Substring throw, and the empty Finally lets that
            ' reach the caller.
            c = direccion.Substring(direccion.Length - 3, 3)
            If c = "bin" Then
                direccion = direccion.Substring(0, direccion.Length - 4)
            End If
            direccion = direccion & "\" & "DsInforme.xsd"
        Finally

        End Try

    End Sub

    ''' <summary>
    ''' Ranks the company's sellers by profit. condiciones is inserted verbatim between the company
    ''' filter and GROUP BY, so it must be empty or begin with a conjunction such as AND. The
    ''' desde/hasta and description arguments never enter the query; they only reach the header row.
    ''' top caps the row count, orden picks the sort column (0 = profit amount, else percentage) and
    ''' tipo the direction (0 = descending, else ascending).
    ''' </summary>
    Public Function infRankingVendedoresUtilidad(ByVal desdesucursal As String, ByVal hastasucursal As String, ByVal familia As String, ByVal desdefamilia As String, ByVal hastafamilia As String, ByVal linea As String, ByVal desdelinea As String, ByVal hastalinea As String, ByVal rubro As String, ByVal desderubro As String, ByVal hastarubro As String, ByVal desdeproducto As String, ByVal hastaproducto As String, ByVal desdeFecha As String, ByVal hastaFecha As String, ByVal desdeVendedor As String, ByVal hastaVendedor As String, ByVal canDecimales As Integer, ByVal condiciones As String, ByVal titulo As Byte, ByVal top As Integer, ByVal tipo As Byte, ByVal orden As Byte) As DataSet

        ds.Clear()
        sql = ""

        ' Joining VENTASDETALLE repeats each sale header once per detail line, so header totals
        ' are divided by that sale's line count from VC. For example, a sale with 100 taxed, 21
        ' VAT, rate 1 and 4 lines adds 121/4 = 30.25 four times, which is 121. ISNULL keeps the
        ' divisor at 1 when there is no count. UTILIDAD is net minus cost, and UTILIDADVENTA is
        ' that difference over net times 100, so net 200 and cost 150 give 50 and 25.
        sql = " SELECT TOP " & top _
            & " MAX(RTRIM(VE.NUMVENDEDOR)) AS NUMVENDEDOR, MAX(RTRIM(VE.DESVENDEDOR)) AS DESVENDEDOR, " _
            & " ISNULL(SUM((V.TOTALGRAVADA + V.TOTALEXENTA + V.TOTALIVA - V.TOTALDESCUENTO) * V.COTIZACION1 / ISNULL(VC.CANTLINEAS,1)),0) AS IMPORTEBRUTO, " _
            & " ISNULL(SUM((V.TOTALGRAVADA + V.TOTALEXENTA - V.TOTALDESCUENTO) * V.COTIZACION1 / ISNULL(VC.CANTLINEAS,1)),0) AS IMPORTENETO, " _
            & " ISNULL(SUM(VD.CANTIDADVENTA * VD.COSTOULTIMO * V.COTIZACION1),0) AS COSTO, " _
            & " ISNULL((SUM((V.TOTALGRAVADA + V.TOTALEXENTA - V.TOTALDESCUENTO) * V.COTIZACION1 / ISNULL(VC.CANTLINEAS,1)) - " _
            & " SUM(VD.CANTIDADVENTA * VD.COSTOULTIMO * V.COTIZACION1)),0) AS UTILIDAD, " _
            & " ISNULL((SUM((V.TOTALGRAVADA + V.TOTALEXENTA - V.TOTALDESCUENTO) * V.COTIZACION1 / ISNULL(VC.CANTLINEAS,1)) - " _
            & " SUM(VD.CANTIDADVENTA * VD.COSTOULTIMO * V.COTIZACION1)) / " _
            & " SUM((V.TOTALGRAVADA + V.TOTALEXENTA - V.TOTALDESCUENTO) * V.COTIZACION1 / ISNULL(VC.CANTLINEAS,1)) * 100, 0) AS UTILIDADVENTA " _
            & " FROM VENDEDOR VE LEFT OUTER JOIN VENTAS V ON V.CODVENDEDOR = VE.CODVENDEDOR " _
            & " LEFT OUTER JOIN SUCURSAL S ON V.CODSUCURSAL = S.CODSUCURSAL " _
            & " LEFT OUTER JOIN VENTASDETALLE VD ON V.CODVENTA = VD.CODVENTA " _
            & " LEFT OUTER JOIN (SELECT CODVENTA, COUNT(*) AS CANTLINEAS FROM VENTASDETALLE GROUP BY CODVENTA) VC ON V.CODVENTA = VC.CODVENTA " _
            & " LEFT OUTER JOIN PRODUCTOS P ON VD.CODPRODUCTO = P.CODPRODUCTO " _
            & " LEFT OUTER JOIN FAMILIA F ON P.CODFAMILIA = F.CODFAMILIA " _
            & " LEFT OUTER JOIN LINEA L ON P.CODLINEA = L.CODLINEA " _
            & " LEFT OUTER JOIN RUBRO R ON P.CODRUBRO = R.CODRUBRO " _
            & " WHERE VE.CODEMPRESA = " & empCodigo & " " _
            & condiciones & " GROUP BY V.CODVENDEDOR "

        ' ORDER BY uses the SELECT aliases, which SQL Server accepts; with tipo 0 and top 10 the
        ' result is the ten highest values.
        If orden = 0 Then
            sql = sql & " ORDER BY UTILIDAD "
        Else
            sql = sql & " ORDER BY UTILIDADVENTA "
        End If

        If tipo = 0 Then
            sql = sql & " DESC"
        Else
            sql = sql & " ASC"
        End If

        Try
            ' Loads DsInforme.xsd into ds; the Detalle and Cabecera tables and their Campo/Numero
            ' columns come from that file, so a missing file or column ends in the Catch.
            ds.ReadXml(direccion)
            ' Opened through ser and closed in the Finally whether the query succeeds or fails.
            ser.Abrir(sqlc)
            cmd.Connection = sqlc
            cmd.CommandText = sql
            dr = cmd.ExecuteReader

            Dim i As Integer = 0
            While dr.Read
                row = ds.Tables("Detalle").NewRow

                ' In the product ranking Campo1 to Campo8 carry branch, family, line and rubro;
                ' sellers are not grouped by these, so they are blank here.
                row("Campo1") = ""
                row("Campo2") = ""
                row("Campo3") = ""
                row("Campo4") = ""
                row("Campo5") = ""
                row("Campo6") = ""
                row("Campo7") = ""
                row("Campo8") = ""
                row("Campo9") = dr("NUMVENDEDOR")
                row("Campo10") = dr("DESVENDEDOR")
                ' Campo11 stores the zero-based position and Numero5, set after the increment, the
                ' one-based rank: the first row gets 0 and 1.
                row("Campo11") = i

                ' Values arrive as Object and are rounded to canDecimales places; a count outside
                ' the range Math.Round accepts throws into the Catch.
                row("Numero2") = Math.Round(dr("IMPORTEBRUTO"), canDecimales)
                row("Numero3") = Math.Round(dr("IMPORTENETO"), canDecimales)
                row("Numero4") = Math.Round(dr("COSTO"), canDecimales)
                row("Numero6") = Math.Round(dr("UTILIDAD"), canDecimales)
                row("Numero7") = Math.Round(dr("UTILIDADVENTA"), canDecimales)

                i = i + 1
                row("Numero5") = i

                ds.Tables("Detalle").Rows.Add(row)
            End While

            ' One header row is added per call, after all detail rows, holding the title code,
            ' company name and filter texts.
            row = ds.Tables("Cabecera").NewRow

            row("Numero1") = titulo
            row("Campo1") = empDescripcion
            row("Campo2") = familia
            row("Campo3") = linea
            row("Campo4") = rubro
            row("Campo5") = desdesucursal
            row("Campo6") = hastasucursal
            row("Campo7") = desdefamilia
            row("Campo8") = hastafamilia
            row("Campo9") = desdelinea
            row("Campo10") = hastalinea
            row("Campo11") = desderubro
            row("Campo12") = hastarubro
            row("Campo13") = desdeproducto
            row("Campo14") = hastaproducto
            row("Campo15") = desdeFecha
            row("Campo16") = hastaFecha
            ' The caption follows the sort direction above, e.g. top 5 with tipo 0 reads Los 5
            ' Vendedores con más Utilidad.
            If tipo = 0 Then
                row("Campo17") = "Los " + top.ToString + " Vendedores con más Utilidad"
            Else
                row("Campo17") = "Los " + top.ToString + " Vendedores con menos Utilidad"
            End If
            row("Campo18") = desdeVendedor
            row("Campo19") = hastaVendedor
            If orden = 0 Then
                row("Campo20") = "Importe de Utilidad"
            Else
                row("Campo20") = "Porcentaje de Utilidad"
            End If

            ds.Tables("Cabecera").Rows.Add(row)

        Catch ex As Exception
            ' The error is shown to the user and not rethrown, so ds is still returned, possibly
            ' with only some detail rows and no header.
            MsgBox(ex.ToString)
        Finally
            ser.Cerrar(sqlc)
        End Try

        Return ds

    End Function

    ''' <summary>
    ''' Ranks the company's products by total units sold. condiciones, top and tipo follow the same
    ''' rules as in the seller ranking; imagen and tipoImagen are only copied into the header.
    ''' </summary>
    Public Function infRankingProductosVendidos(ByVal desdesucursal As String, ByVal hastasucursal As String, ByVal familia As String, ByVal desdefamilia As String, ByVal hastafamilia As String, ByVal linea As String, ByVal desdelinea As String, ByVal hastalinea As String, ByVal rubro As String, ByVal desderubro As String, ByVal hastarubro As String, ByVal desdeproducto As String, ByVal hastaproducto As String, ByVal desdeFecha As String, ByVal hastaFecha As String, ByVal canDecimales As Integer, ByVal condiciones As String, ByVal titulo As Byte, ByVal top As Integer, ByVal tipo As Byte, ByVal imagen As Byte, ByVal tipoImagen As Byte) As DataSet

        ds.Clear()
        sql = ""

        ' Codes are left-padded with zeros to sort as text, so branch 37 becomes 00037, and
        ' barcodes are padded to 25. Grouping is per product, so MAX returns the product's own
        ' single values, but for branch it returns the largest among that product's sales. The
        ' INNER JOINs drop sales without a branch and products without a family, line or rubro.
        sql = " SELECT TOP " & top _
            & " REPLICATE('0',5-LEN(MAX(RTRIM(S.NUMSUCURSAL))))+LTRIM(MAX(RTRIM(S.NUMSUCURSAL))) AS SUCURSALORDEN, " _
            & " MAX(RTRIM(S.NUMSUCURSAL)) AS NUMSUCURSAL, MAX(RTRIM(S.DESSUCURSAL)) AS DESSUCURSAL, " _
            & " REPLICATE('0',5-LEN(MAX(RTRIM(F.NUMFAMILIA))))+LTRIM(MAX(RTRIM(F.NUMFAMILIA))) AS FAMILIAORDEN, " _
            & " MAX(RTRIM(F.NUMFAMILIA)) AS NUMFAMILIA, MAX(RTRIM(F.DESFAMILIA)) AS DESFAMILIA, " _
            & " REPLICATE('0',5-LEN(MAX(RTRIM(L.NUMLINEA))))+LTRIM(MAX(RTRIM(L.NUMLINEA))) AS LINEAORDEN, " _
            & " MAX(RTRIM(L.NUMLINEA)) AS NUMLINEA, MAX(RTRIM(L.DESLINEA)) AS DESLINEA, " _
            & " REPLICATE('0',5-LEN(MAX(RTRIM(R.NUMRUBRO))))+LTRIM(MAX(RTRIM(R.NUMRUBRO))) AS RUBROORDEN, " _
            & " MAX(RTRIM(R.NUMRUBRO)) AS NUMRUBRO, MAX(RTRIM(R.DESRUBRO)) AS DESRUBRO, " _
            & " REPLICATE('0',25-LEN(MAX(RTRIM(P.CODIGOBARRA))))+LTRIM(MAX(RTRIM(P.CODIGOBARRA))) AS CODIGOBARRAORDEN, " _
            & " MAX(RTRIM(P.CODIGOBARRA)) AS CODIGOBARRA, MAX(RTRIM(P.DESPRODUCTO))AS DESCRIPCION, " _
            & " SUM(VD.CANTIDADVENTA) CANTIDAD, " _
            & " SUM(VD.CANTIDADVENTA * VD.PRECIOVENTANETO) AS NETO, " _
            & " SUM(VD.CANTIDADVENTA * VD.PRECIOVENTANETO * V.COTIZACION1) AS NETOINFORME, " _
            & " SUM(VD.CANTIDADVENTA * VD.PRECIOVENTABRUTO) AS BRUTO, " _
            & " SUM(VD.CANTIDADVENTA * VD.PRECIOVENTABRUTO * V.COTIZACION1) AS BRUTOINFORME " _
            & " FROM VENTAS V INNER JOIN SUCURSAL S ON V.CODSUCURSAL = S.CODSUCURSAL " _
            & " INNER JOIN VENTASDETALLE VD ON V.CODVENTA = VD.CODVENTA " _
            & " INNER JOIN PRODUCTOS P ON VD.CODPRODUCTO = P.CODPRODUCTO " _
            & " INNER JOIN FAMILIA F ON P.CODFAMILIA = F.CODFAMILIA " _
            & " INNER JOIN LINEA L ON P.CODLINEA = L.CODLINEA " _
            & " INNER JOIN RUBRO R ON P.CODRUBRO = R.CODRUBRO " _
            & " WHERE P.CODEMPRESA = " & empCodigo & " " _
            & condiciones & " GROUP BY VD.CODPRODUCTO "

        ' Sorts on the same total as CANTIDAD; tipo 0 puts the most-sold products first.
        If tipo = 0 Then
            sql = sql & " ORDER BY SUM(CANTIDADVENTA) DESC"
        Else
            sql = sql & " ORDER BY SUM(CANTIDADVENTA) ASC"
        End If

        Try
            ds.ReadXml(direccion)
            ser.Abrir(sqlc)
            cmd.Connection = sqlc
            cmd.CommandText = sql
            dr = cmd.ExecuteReader

            Dim i As Integer = 0
            While dr.Read
                row = ds.Tables("Detalle").NewRow

                ' Here Campo1 to Campo10 carry the grouping codes and descriptions; Campo11 and
                ' Numero5 again hold the zero- and one-based positions.
                row("Campo1") = dr("NUMSUCURSAL")
                row("Campo2") = dr("DESSUCURSAL")
                row("Campo3") = dr("NUMFAMILIA")
                row("Campo4") = dr("DESFAMILIA")
                row("Campo5") = dr("NUMLINEA")
                row("Campo6") = dr("DESLINEA")
                row("Campo7") = dr("NUMRUBRO")
                row("Campo8") = dr("DESRUBRO")
                row("Campo9") = dr("CODIGOBARRA")
                row("Campo10") = dr("DESCRIPCION")
                row("Campo11") = i

                row("Numero2") = Math.Round(dr("CANTIDAD"), canDecimales)
                ' Only the amounts multiplied by COTIZACION1 are copied; NETO and BRUTO stay in
                ' the query result.
                row("Numero3") = Math.Round(dr("NETOINFORME"), canDecimales)
                row("Numero4") = Math.Round(dr("BRUTOINFORME"), canDecimales)

                i = i + 1
                row("Numero5") = i

                ds.Tables("Detalle").Rows.Add(row)
            End While

            row = ds.Tables("Cabecera").NewRow

            row("Numero1") = titulo
            row("Campo1") = empDescripcion
            row("Campo2") = familia
            row("Campo3") = linea
            row("Campo4") = rubro
            row("Campo5") = desdesucursal
            row("Campo6") = hastasucursal
            row("Campo7") = desdefamilia
            row("Campo8") = hastafamilia
            row("Campo9") = desdelinea
            row("Campo10") = hastalinea
            row("Campo11") = desderubro
            row("Campo12") = hastarubro
            row("Campo13") = desdeproducto
            row("Campo14") = hastaproducto
            row("Campo15") = desdeFecha
            row("Campo16") = hastaFecha
            If tipo = 0 Then
                row("Campo17") = "Los " + top.ToString + " Productos más Vendidos"
            Else
                row("Campo17") = "Los " + top.ToString + " Productos menos Vendidos"
            End If
            ' imagen and tipoImagen go into the header unchanged.
            row("Campo18") = imagen
            row("Campo19") = tipoImagen

            ds.Tables("Cabecera").Rows.Add(row)

        Catch ex As Exception
            ' As in the seller ranking, the error is shown and ds is still returned.
            MsgBox(ex.ToString)
        Finally
            ser.Cerrar(sqlc)
        End Try

        Return ds

    End Function

End Class

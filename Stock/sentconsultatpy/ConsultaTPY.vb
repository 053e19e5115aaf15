Imports System.Data.SqlClient

Namespace sentconsultatpy
''' <summary>
''' The path of a serialised unit through the stock: a TPY (TPYSTOCK), an equipment by its ESN
''' (EQUIPOSSTOCK) or a SIM card (SIMCCARDSTOCK), each with the purchase it came in, the sale it went
''' out with, and the transfer and adjustment that moved it. Every column comes as text, empty when
''' the unit has no such movement; dates as dd/mm/yyyy and the adjustment's kind as ENMAS or
''' ENMENOS. The readers close their connection when they are closed.
''' </summary>
Public Class ConsultaTPY
    Private ser As New BD.ABD

    Public Function drconsulta(ByVal codTpy As Long) As SqlDataReader
        Return Leer("TPYSTOCK", "CODTPY", "", codTpy)
    End Function

    ''' <summary>
    ''' An equipment also gives its service agreement: FECHACONFORMIDAD and NUMSERVICIO, and when it
    ''' was taken back, FECHACONFORMIDADRETIRADO and NROCONFORMIDADRETIRADO.
    ''' </summary>
    Public Function drequipos(ByVal codEquipo As Long) As SqlDataReader
        Return Leer("EQUIPOSSTOCK", "CODEQUIPO", ", ISNULL(CONVERT(VARCHAR(10), U.FECHACONFORMIDAD, 103), '') AS FECHACONFORMIDAD, ISNULL(RTRIM(U.NUMSERVICIO), '') AS NUMSERVICIO, " &
                    "ISNULL(CONVERT(VARCHAR(10), U.FECHACONFORMIDADRETIRADO, 103), '') AS FECHACONFORMIDADRETIRADO, ISNULL(RTRIM(U.NROCONFORMIDADRETIRADO), '') AS NROCONFORMIDADRETIRADO", codEquipo)
    End Function

    Public Function drSimcard(ByVal codSimcard As Long) As SqlDataReader
        Return Leer("SIMCCARDSTOCK", "CODSIMCARD", "", codSimcard)
    End Function

    ''' <summary>
    ''' tabla and clave are the unit's table and key, written by this class.
    ''' </summary>
    Private Function Leer(ByVal tabla As String, ByVal clave As String, ByVal masColumnas As String, ByVal codigo As Long) As SqlDataReader
        Dim cnn As SqlConnection = ser.Abrir()
        Dim cmd As New SqlCommand("SELECT ISNULL(RTRIM(CL.NUMCLIENTE), '') AS NUMCLIENTE, ISNULL(LTRIM(RTRIM(ISNULL(CL.APELLIDO, '')) + ' ' + RTRIM(ISNULL(CL.NOMBRE, ''))), '') AS DESCLIENTE, " &
                                  "ISNULL(RTRIM(PR.NUMPROVEEDOR), '') AS NUMPROVEEDOR, ISNULL(LTRIM(RTRIM(ISNULL(PR.APELLIDO, '')) + ' ' + RTRIM(ISNULL(PR.NOMBRE, ''))), '') AS DESPROVEEDOR, " &
                                  "ISNULL(RTRIM(S.NUMSUCURSAL), '') AS NUMSUCURSAL, ISNULL(RTRIM(S.DESSUCURSAL), '') AS DESSUCURSAL, " &
                                  "ISNULL(CONVERT(VARCHAR(10), C.FECHACOMPRA, 103), '') AS FECHACOMPRA, ISNULL(RTRIM(C.NUMCOMPRA), '') AS NUMCOMPRA, " &
                                  "ISNULL(CONVERT(VARCHAR(10), V.FECHAVENTA, 103), '') AS FECHAVENTA, ISNULL(RTRIM(V.NUMVENTA), '') AS NUMVENTA, " &
                                  "ISNULL(CONVERT(VARCHAR(10), T.FECHATRANSFERENCIA, 103), '') AS FECHATRANSFERECIA, ISNULL(RTRIM(CAST(T.NUMTRANSFERENCIA AS VARCHAR(30))), '') AS NUMTRANSFERENCIA, " &
                                  "ISNULL(CONVERT(VARCHAR(10), A.FECHAAJUSTE, 103), '') AS FECHAAJUSTE, ISNULL(RTRIM(CAST(A.NUMAJUSTE AS VARCHAR(30))), '') AS NUMAJUSTE, " &
                                  "CASE WHEN A.CODAJUSTE IS NULL THEN '' WHEN A.TIPOAJUSTE = 1 THEN 'ENMAS' ELSE 'ENMENOS' END AS TIPOAJUSTE" & masColumnas & " " &
                                  "FROM " & tabla & " U LEFT OUTER JOIN SUCURSAL S ON S.CODSUCURSAL = U.CODSUCURSAL LEFT OUTER JOIN COMPRAS C ON C.CODCOMPRA = U.CODCOMPRA " &
                                  "LEFT OUTER JOIN PROVEEDOR PR ON PR.CODPROVEEDOR = C.CODPROVEEDOR LEFT OUTER JOIN VENTAS V ON V.CODVENTA = U.CODVENTA " &
                                  "LEFT OUTER JOIN CLIENTES CL ON CL.CODCLIENTE = V.CODCLIENTE LEFT OUTER JOIN TRANSFERENCIAS T ON T.CODTRANSFERENCIA = U.CODTRANSFERENCIA " &
                                  "LEFT OUTER JOIN AJUSTE A ON A.CODAJUSTE = U.CODAJUSTE WHERE U." & clave & " = @CODIGO", cnn)
        cmd.Parameters.AddWithValue("@CODIGO", codigo)
        Return cmd.ExecuteReader(CommandBehavior.CloseConnection)
    End Function
End Class
End Namespace

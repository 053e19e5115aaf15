Imports System.Data.SqlClient

Namespace SentPC
''' <summary>
''' The company's machines (PC), known by their IP key, with their name, description and branch.
''' </summary>
Public Class PC
    Private ser As New BD.ABD

    Public Function DsRecorrerCodigo(ByVal codEmpresa As Long) As DataSet
        Return Leer("SELECT IP FROM PC WHERE CODEMPRESA = @EMPRESA ORDER BY IP", codEmpresa, "")
    End Function

    ''' <summary>
    ''' The machine with its own branch: NOMBRE, DESCRIPCION, CODSUCURSAL, NUMSUCURSAL and
    ''' DESSUCURSAL. The screens also pass their current branch, which does not narrow the search.
    ''' </summary>
    Public Function DsRecorrerDescripcion(ByVal codSucursal As Long, ByVal ip As String, ByVal codEmpresa As Long) As DataSet
        Return Leer("SELECT RTRIM(P.IP) AS IP, ISNULL(RTRIM(P.NOMBRE), '') AS NOMBRE, ISNULL(RTRIM(P.DESCRIPCION), '') AS DESCRIPCION, P.CODSUCURSAL, " &
                    "ISNULL(RTRIM(S.NUMSUCURSAL), '') AS NUMSUCURSAL, ISNULL(RTRIM(S.DESSUCURSAL), '') AS DESSUCURSAL FROM PC P " &
                    "LEFT OUTER JOIN SUCURSAL S ON S.CODSUCURSAL = P.CODSUCURSAL WHERE P.IP = @IP AND P.CODEMPRESA = @EMPRESA", codEmpresa, ip)
    End Function

    Private Function Leer(ByVal consulta As String, ByVal codEmpresa As Long, ByVal ip As String) As DataSet
        Dim ds As New DataSet
        Dim cnn As SqlConnection = ser.Abrir()
        Try
            Dim da As New SqlDataAdapter(consulta, cnn)
            da.SelectCommand.Parameters.AddWithValue("@EMPRESA", codEmpresa)
            da.SelectCommand.Parameters.AddWithValue("@IP", If(ip, "").Trim)
            da.Fill(ds)
        Finally
            ser.Cerrar(cnn)
        End Try
        Return ds
    End Function
End Class
End Namespace

Imports System.Data.SqlClient

Namespace SentInformes
''' <summary>
''' The lists of the table screens (Linea, Rubro, Talle, Marcas, Vehículos, Rutas, Colores), which
''' print through the infLinea layout: number (CODIGO) and description of each row of the company,
''' by number (tipo 1) or by description, with the company and the title for the header.
''' </summary>
Partial Public Class Informes

    Public Function infLinea(ByVal tipo As Integer, ByVal titulo As String) As DataSet
        Return ListadoTabla("LINEA", "LINEA", Orden(tipo, "LINEA"), titulo)
    End Function

    Public Function infRubro(ByVal tipo As Integer, ByVal titulo As String) As DataSet
        Return ListadoTabla("RUBRO", "RUBRO", Orden(tipo, "RUBRO"), titulo)
    End Function

    Public Function infTalle(ByVal tipo As Integer, ByVal titulo As String) As DataSet
        Return ListadoTabla("TALLE", "TALLE", Orden(tipo, "TALLE"), titulo)
    End Function

    Public Function infMarcas(ByVal tipo As Integer, ByVal titulo As String) As DataSet
        Return ListadoTabla("MARCAS", "MARCAS", Orden(tipo, "MARCAS"), titulo)
    End Function

    Public Function infVehiculo(ByVal tipo As Integer, ByVal titulo As String) As DataSet
        Return ListadoTabla("VEHICULOS", "VEHICULO", Orden(tipo, "VEHICULO"), titulo)
    End Function

    Public Function infRuta(ByVal tipo As Integer, ByVal titulo As String) As DataSet
        Return ListadoTabla("RUTAS", "RUTA", Orden(tipo, "RUTA"), titulo)
    End Function

    ''' <summary>
    ''' The colours of the Rango de Colores screen: condicion holds its range of numbers and its
    ''' order (CODIGO or DESCRIPCION).
    ''' </summary>
    Public Function infColor(ByVal condicion As String, ByVal titulo As String) As DataSet
        Return ListadoTabla("COLOR", "COLOR", condicion, titulo)
    End Function

    Private Shared Function Orden(ByVal tipo As Integer, ByVal sufijo As String) As String
        Return "ORDER BY V." & If(tipo = 1, "NUM", "DES") & sufijo
    End Function

    Private Function ListadoTabla(ByVal tabla As String, ByVal sufijo As String, ByVal condicion As String, ByVal titulo As String) As DataSet
        Dim consulta As String = "SELECT RTRIM(V.NUM" & sufijo & ") AS CODIGO, RTRIM(V.DES" & sufijo & ") AS DESCRIPCION, @EMPRESADES AS EMPRESA, @TITULO AS TITULO " &
                                 "FROM " & tabla & " V WHERE V.CODEMPRESA = @EMPRESA " & condicion
        Dim conexion As SqlConnection = ser.Abrir
        Try
            Dim cmd As New SqlCommand(consulta, conexion)
            cmd.Parameters.AddWithValue("@EMPRESA", empCodigo)
            cmd.Parameters.AddWithValue("@EMPRESADES", empDescripcion & "")
            cmd.Parameters.AddWithValue("@TITULO", titulo & "")
            Dim ds As New DataSet
            Dim da As New SqlDataAdapter(cmd)
            da.Fill(ds, "Listado")
            Return ds
        Finally
            ser.Cerrar(conexion)
        End Try
    End Function
End Class
End Namespace

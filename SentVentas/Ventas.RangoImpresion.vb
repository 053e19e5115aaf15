Imports System.Data.SqlClient

''' <summary>
''' The sales of the range printing and exporting screens (RangoImpresionTicket, RangoExportacionTicket,
''' RangoImpresionTransferencia): the sales that their condition picks, and the record of an invoice
''' exported as PDF (enabled for another export until Deshabilitar_Reexportacion).
''' </summary>
Partial Public Class Ventas

    ''' <summary>
    ''' The company's sales that meet the screen's condition (on V, the sale; C, its customer; VEN, its
    ''' seller; S, its branch; TC, its voucher type), in number order: code, number, currency and the
    ''' customer's number and name.
    ''' </summary>
    Public Function ObtenerFacturas(ByVal condicion As String, ByVal codEmpresa As Long) As SqlDataReader
        Return Lector("SELECT V.CODVENTA, RTRIM(V.NUMVENTA) AS NUMVENTA, V.CODMONEDA, RTRIM(ISNULL(C.NUMCLIENTE, '')) AS NUMCLIENTE, " &
                      "LTRIM(RTRIM(ISNULL(C.APELLIDO, '')) + ' ' + RTRIM(ISNULL(C.NOMBRE, ''))) AS CLIENTE FROM VENTAS V LEFT JOIN CLIENTES C ON C.CODCLIENTE = V.CODCLIENTE " &
                      "LEFT JOIN VENDEDOR VEN ON VEN.CODVENDEDOR = V.CODVENDEDOR LEFT JOIN SUCURSAL S ON S.CODSUCURSAL = V.CODSUCURSAL " &
                      "LEFT JOIN TIPOCOMPROBANTE TC ON TC.CODCOMPROBANTE = V.CODCOMPROBANTE WHERE V.CODEMPRESA = @EMPRESA " & condicion & " ORDER BY V.NUMVENTA, V.CODVENTA",
                      "@EMPRESA", codEmpresa)
    End Function

    ''' <summary>An export of the sale's invoice as PDF recorded (enabled for another export until Deshabilitar_Reexportacion): -1 when recorded.</summary>
    Public Function Insertar_reexportacion_venta(ByVal codVenta As Long, ByVal codUsuario As Long, ByVal codEmpresa As Long, ByVal codSucursal As Integer,
                                                 ByVal codComprobante As Integer, ByVal numero As String) As Long
        Return Registrar("VENTASREEXPORTACION", codVenta, codUsuario, codEmpresa, codSucursal, codComprobante, numero)
    End Function

    ''' <summary>The sale's exported invoice no longer enabled for another export (VENTAS.ESTADOPDF, which the screen reads), by the user who exported it.</summary>
    Public Sub Deshabilitar_Reexportacion(ByVal codVenta As Long, ByVal codSucursal As Long, ByVal codComprobante As Long, ByVal codEmpresa As Long, ByVal codUsuario As Long)
        Escribir("UPDATE VENTASREEXPORTACION SET HABILITADA = 0, CODUSUARIO = @USUARIO WHERE CODVENTA = @VENTA AND CODSUCURSAL = @SUCURSAL AND CODCOMPROBANTE = @COMPROBANTE " &
                 "AND CODEMPRESA = @EMPRESA; UPDATE VENTAS SET ESTADOPDF = 1 WHERE CODVENTA = @VENTA AND CODEMPRESA = @EMPRESA", "@USUARIO", codUsuario, "@VENTA", codVenta,
                 "@SUCURSAL", codSucursal, "@COMPROBANTE", codComprobante, "@EMPRESA", codEmpresa)
    End Sub

    ''' <summary>A print or an export of the sale's invoice recorded in that table (VENTASREIMPRESION, VENTASREEXPORTACION), enabled for another until disabled: -1 when recorded.</summary>
    Private Function Registrar(ByVal tabla As String, ByVal codVenta As Long, ByVal codUsuario As Long, ByVal codEmpresa As Long, ByVal codSucursal As Integer,
                               ByVal codComprobante As Integer, ByVal numero As String) As Long
        Try
            Escribir("INSERT INTO " & tabla & " (CODVENTA, CODUSUARIO, CODEMPRESA, CODSUCURSAL, CODCOMPROBANTE, NUMERO, HABILITADA, FECGRA) " &
                     "VALUES (@VENTA, @USUARIO, @EMPRESA, @SUCURSAL, @COMPROBANTE, @NUMERO, 1, GETDATE())", "@VENTA", codVenta, "@USUARIO", codUsuario,
                     "@EMPRESA", codEmpresa, "@SUCURSAL", codSucursal, "@COMPROBANTE", codComprobante, "@NUMERO", numero)
            Return -1
        Catch ex As Exception
            Return 0
        End Try
    End Function

    ''' <summary>
    ''' The sales copied into the second database (CODVENTAANTERIOR set) of the voucher type, branch and
    ''' date range that already have a VENTASDE row, read on the main database (ser), for the range printing
    ''' screens (RangoImpresionFacturas, RangoImpresionFacturas2); moved here from VentasActualizarUltimo, which hands on to it.
    ''' </summary>
    Public Function DsRecorrerFacturasCobradas_CNN2(ByVal codcomprobante As Long, ByVal fechainicio As String, ByVal fechafin As String, ByVal codsucursal As Long, ByVal numventa1 As String, ByVal numventa2 As String) As SqlClient.SqlDataReader

        Dim cms As New SqlClient.SqlCommand
        sql = ""
        sql = "SELECT ISNULL(V.CODVENTA,0) AS CODVENTA , ISNULL(TC.ELECTRONICO,0) AS ELECTRONICO " & _
        "FROM VENTAS V LEFT JOIN TIPOCOMPROBANTE TC ON TC.CODCOMPROBANTE = V.CODCOMPROBANTE" & vbCrLf & _
        " LEFT JOIN VENTASDE VD ON VD.CODVENTA = V.CODVENTA " & vbCrLf & _
        " WHERE V.CODSUCURSAL = " & codsucursal & " AND V.CODCOMPROBANTE = " & codcomprobante & " AND " & _
        "V.FECHAVENTA >= @fechainicio AND V.FECHAVENTA <= @fechafin " & _
        " AND V.CODVENTAANTERIOR IS NOT NULL AND " & vbCrLf & _
        " EXISTS (SELECT 1 FROM VENTASDE WHERE CODVENTA = V.CODVENTA /*AND CDC IS NOT NULL*/) "
        cms.Parameters.Add("@fechainicio", SqlDbType.VarChar).Value = If(fechainicio, "")
        cms.Parameters.Add("@fechafin", SqlDbType.VarChar).Value = If(fechafin, "")
        ' The number range is added only when numventa1 is not empty. A Nothing numventa2 is sent
        ' as ''.
        If numventa1 <> "" Then
            sql = sql & " AND V.NUMVENTA >= @numventa1 AND V.NUMVENTA <= @numventa2"
            cms.Parameters.Add("@numventa1", SqlDbType.VarChar).Value = numventa1
            cms.Parameters.Add("@numventa2", SqlDbType.VarChar).Value = If(numventa2, "")
        End If

        Try
            Dim drt As SqlClient.SqlDataReader
            cnn = New SqlClient.SqlConnection
            cnn = ser.Abrir()
            cms.Connection = cnn
            cms.CommandText = sql
            drt = cms.ExecuteReader
            Return drt
        Catch ex As Exception
            MsgBox(ex.ToString)
        Finally

        End Try
    End Function

End Class

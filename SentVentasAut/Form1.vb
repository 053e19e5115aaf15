' Reads delivery-note (REMISION) data from SQL Server for sales and quotes. drDetalleRemision
' works out how much of one product is still to be delivered for a sale or quote.
' DsRecorrerDetalleRemision loads the lines of one delivery note into the shared dtDetalle table.
' Both methods share the form's fields ser, cmd, dr, da and sql. The second method reuses cmd
' without creating it, so cmd and dtDetalle must already hold objects before it runs.
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class Form1
    Inherits System.Windows.Forms.Form

    Dim sql As String
    Dim cmd As SqlClient.SqlCommand
    Dim dr As SqlClient.SqlDataReader
    Dim da As SqlClient.SqlDataAdapter
    Dim da2 As SqlClient.SqlDataAdapter
    Dim cnn As SqlClient.SqlConnection
    Dim cnn2 As SqlClient.SqlConnection
    Dim codA As Long
    Dim costo_promedio As Decimal
    Dim ds, ds2 As DataSet
    Dim myTrans As SqlClient.SqlTransaction
    Dim strFecha As String
    Dim fecha As Date
    Dim b As Date
    Public mIVA As DataTable
    Public funcion As Funcion.Funcion
    ''' <summary>
    ''' dtDetalle is one shared instance: each call to DsRecorrerDetalleRemision clears and refills
    ''' it, and callers receive this same object.
    ''' </summary>
    Dim dtCodigo, dtDescripcion, dtDetalle, dtProducto, dtPrioridad, dtPrecio As DataTable
    Dim dtFormaCobro, dtCheque, dtTarjeta, dtNotaCredito As DataTable
    Dim dtPresupuestoVenta As DataTable
    Dim dtEnvase As DataTable
    Dim dt As DataTable
    Dim detTransferencias As DataTable
    Dim sqlc As SqlClient.SqlConnection
    Dim dtEmpresa As DataTable

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' Returns the pending quantity: the ordered quantity minus the sum of quantities already on
    ''' delivery notes. With 10 ordered and notes for 3 and 4, this gives STR(3,15,2), "3.00"
    ''' right-justified in 15 characters.
    ''' </summary>
    Public Function drDetalleRemision(ByVal codigo_de_producto As Long, ByVal codigo_venta As Long, ByVal tipo As Long) As String
        ser = New BD.ABD
        cnn = ser.Abrir
        sql = ""
        ' tipo 0 reads the sale line (VENTASDETALLE by CODVENTA). Any other value reads the quote
        ' line (PRESUPUESTOVENTASDETALLE by CODPRESUPUESTO). Both bind the code to @codventa.
        If tipo = 0 Then
            ' If the product has no order line, the subtraction yields NULL and ISNULL returns 0.
            sql = " SELECT ISNULL(STR(((SELECT VD.CANTIDADVENTA FROM VENTASDETALLE VD " & _
                "WHERE VD.CODVENTA = @codventa " & _
                "AND VD.CODPRODUCTO = @codproducto ) - (SELECT ISNULL ((SUM (VE.CANTIDAD)),0)" & _
                "FROM REMISIONDETALLE VE,REMISION R WHERE R.CODREMISION=VE.CODREMISION AND VE.CODPRODUCTO =@codproducto  " & _
                "AND R.CODVENTA = @codventa)),15,2),0)as PENDIENTE"
        Else
            sql = " SELECT ISNULL(STR(((SELECT VD.CANTIDAD FROM PRESUPUESTOVENTASDETALLE VD " & _
            " WHERE VD.CODPRESUPUESTO = @codventa " & _
            "AND VD.CODPRODUCTO = @codproducto ) - (SELECT ISNULL ((SUM (VE.CANTIDAD)),0)" & _
            "FROM REMISIONDETALLE VE,REMISION R WHERE R.CODREMISION=VE.CODREMISION AND VE.CODPRODUCTO =@codproducto  " & _
            "AND  R.CODPRESUPUESTO = @codventa)),15,2),0)as PENDIENTE"
        End If

        Dim codigo As String
        Try
            cmd = New SqlClient.SqlCommand(sql, cnn)
            cmd.Parameters.AddWithValue("@codventa", codigo_venta)
            cmd.Parameters.AddWithValue("@codproducto", codigo_de_producto)
            dr = cmd.ExecuteReader
            ' Only the value of the last row read is kept. The query yields a single row.
            While dr.Read
                codigo = dr.Item("PENDIENTE")
            End While
            ' If an exception occurs, the message box is shown and the function ends returning
            ' Nothing.
            Return codigo
        Catch ex As Exception
            MsgBox(ex.ToString)
        Finally
            ' The reader is closed before the connection is released.
            If dr IsNot Nothing Then dr.Close()
            ser.Cerrar(cnn)
        End Try

    End Function

    Public Function DsRecorrerDetalleRemision(ByVal codigo As Long, ByVal cod_sucursal As Long, ByVal cod_comprobante As Long, ByVal fecha As String) As DataTable
        ' This uses the sqlc field, not cnn, as the connection.
        ser.Abrir(sqlc)
        dtDetalle.Rows.Clear()
        sql = ""
        ' Rows are grouped per quote, product and barcode, and MAX picks one value per group.
        ' CANTIDADVENTA is the quoted quantity, or 0 if there is none. Only the date part of
        ' FECHAENTREGA is compared with @fecha.
        sql = "SELECT RED.CODPRODUCTO as CODPRODUCTO, " & vbCrLf & _
           "ISNULL((SELECT str(VD1.CANTIDAD,15,2) FROM PRESUPUESTOVENTASDETALLE VD1  WHERE VD1.CODPRESUPUESTO = RE.CODPRESUPUESTO AND VD1.CODPRODUCTO = RED.CODPRODUCTO),0)CANTIDADVENTA," & vbCrLf & _
           "max(RTRIM(P.CODIGOBARRA)) AS CODIGOBARRA, max(ISNULL(RTRIM(P.DESPRODUCTO),'')) AS DESPRODUCTO, " & vbCrLf & _
           "MAX(P.CODMONEDA) AS CODMONEDA, MAX(P.CODIVA) AS CODIVA,  MAX(V.ESTADO) AS ESTADO,MAX(V.DIRENVIO) as DIRENVIO, " & vbCrLf & _
           "MAX(RED.CANTIDAD) as CANTIDADENTREGA,max(VD.LINEANUMERO)LINEANUMERO," & vbCrLf & _
           "MAX(RE.CODREMISION) as CODENTREGA," & vbCrLf & _
           "ISNULL(MAX(RE.FECHAENTREGA),'') as FECHAENTREGA" & vbCrLf & _
           "FROM REMISION RE " & vbCrLf & _
           "INNER JOIN REMISIONDETALLE RED ON RE.CODREMISION=RED.CODREMISION" & vbCrLf & _
           "INNER JOIN PRODUCTOS P ON RED.CODPRODUCTO=P.CODPRODUCTO" & vbCrLf & _
           "INNER JOIN PRESUPUESTOVENTAS V ON V.CODPRESUPUESTO=RE.CODPRESUPUESTO" & vbCrLf & _
           "LEFT JOIN PRESUPUESTOVENTASDETALLE VD ON  V.CODPRESUPUESTO=VD.CODPRESUPUESTO AND VD.CODPRODUCTO=RED.CODPRODUCTO" & vbCrLf & _
           "WHERE  RE.CODREMISION =@codigo AND  RE.CODSUCURSAL = @codsucursal AND cast(fechaentrega as date) = @fecha " & _
           "GROUP BY RE.CODPRESUPUESTO,RED.CODPRODUCTO,P.CODIGOBARRA  ORDER BY LINEANUMERO"
        Try
            cmd.CommandText = sql
            cmd.Connection = sqlc
            ' cmd is reused, so parameters left from an earlier call are removed before new ones
            ' are added.
            cmd.Parameters.Clear()
            cmd.Parameters.AddWithValue("@codigo", codigo)
            cmd.Parameters.AddWithValue("@codsucursal", cod_sucursal)
            ' A Nothing date is sent as an empty string.
            cmd.Parameters.AddWithValue("@fecha", If(fecha, ""))
            da = New SqlClient.SqlDataAdapter(cmd)
            da.Fill(dtDetalle)
        Catch ex As Exception
            MsgBox(ex.ToString)
        Finally
            ser.Cerrar(sqlc)
        End Try
        ' The table is returned even after an error, so it may be empty.
        Return dtDetalle
    End Function
End Class

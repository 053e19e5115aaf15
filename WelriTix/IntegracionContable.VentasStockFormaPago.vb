Imports BD
Imports System.Data.SqlClient
Imports Funcion
Imports System.Convert
Imports System.Globalization.CultureInfo
Imports System.Double
Imports SentLibroVentas
Imports SentLibroCompra
Imports SentParametros

Partial Public Class IntegracionContable

#Region "Variables"

#End Region

#Region "Integraciones"


#Region "Integraciones Ventas"


    Public Function VentasStockFormaPago(ByVal codEmpresa As Long, ByVal codUsuario As Long, ByVal candecimalesimporte As Integer,
                                          ByVal CodCentroCosto As Long, ByVal CondicionesVentas As String, ByVal numTipoCliente As String) As String
        Dim xNum As New LibroVenta
        Dim numVenta, codVenta As Long
        Dim FechaComprobante As String = ""
        Dim Cotizacion, Cotizacion1 As String
        Dim ConceptoE As String = ""
        Dim NumRegistros As Long
        sql = ""
        dt = New DataTable("dt")
        dt.Rows.Clear()
        ser = New ABD
        cnn = New SqlConnection
        cnn = ser.Abrir

        sql = ""
        sql = " SELECT V.CODVENTA AS CODVENTA, " & vbCrLf &
              " RTRIM(V.NUMVENTA) AS NUMCOMPROBANTE, " & vbCrLf &
              " V.CODMONEDA AS CODMONEDA, " & vbCrLf &
              " V.CODSUCURSAL AS CODSUCURSAL, " & vbCrLf &
              " V.CODCLIENTE AS CODCLIENTE, " & vbCrLf &
              " V.CODCOMPROBANTE AS CODCOMPROBANTE, " & vbCrLf &
              " CAST(V.FECHAVENTA AS DATETIME) AS FECCOMPROBANTE, " & vbCrLf &
              " ISNULL(5,5) AS CUENTADEBECREDITO, " & vbCrLf &
              " ISNULL(5,5) AS CUENTADEBECONTADO, " & vbCrLf &
              " CASE WHEN (V.ESTADO) <> 1 THEN 0 " & vbCrLf &
              " ELSE 1 END AS ANULADO, " & vbCrLf &
              " V.COTIZACION1 AS COTIZACION1, " & vbCrLf &
              " V.COTIZACION2 AS COTIZACION2, " & vbCrLf &
              " ISNULL((V.TIPOVENTA), 0) AS TIPOIVA, " & vbCrLf &
              " (V.MODALIDADPAGO) AS MODALIDADPAGO, " & vbCrLf &
              " RTRIM((CL.APELLIDO))+ ' ' + RTRIM((CL.NOMBRE)) AS CLIENTE, CONVERT(INT, M.DECIMALES) AS DECIMALES, " & vbCrLf &
              " ISNULL(IMPUTAIVA,0) IMPUTAIVA, ISNULL(IMPUTAIRE,0) IMPUTAIRE, ISNULL(IMPUTAIRP_RSP,0) IMPUTAIRP_RSP, ISNULL(NOIMPUTA,0) NOIMPUTA " & vbCrLf &
              " FROM VENTAS V, SUCURSAL S, CLIENTES CL, TIPOCOMPROBANTE T, MONEDA M " & vbCrLf &
              " WHERE V.CODCLIENTE = CL.CODCLIENTE AND T.OTROS=0 " & vbCrLf &
              " AND V.CODSUCURSAL = S.CODSUCURSAL " & vbCrLf &
              " AND V.CODCOMPROBANTE = T.CODCOMPROBANTE " & vbCrLf &
              " AND V.CODEMPRESA = " & codEmpresa & " " & vbCrLf &
              " /*AND CL.CODPLANCUENTA IS NOT NULL*/ AND T.OTROS=0 " & vbCrLf &
              " /*AND T.CODPLANCUENTA IS NOT NULL */" & vbCrLf &
              " AND V.CODMONEDA = M.CODMONEDA " & vbCrLf &
              " AND (SELECT COUNT(CV.CODVENTA) FROM CONVENTAS CV WHERE CV.CODVENTA = V.CODVENTA) = 0 " & vbCrLf &
              " AND V.ESTADO <> 5 " & vbCrLf &
              " " & CondicionesVentas & " " & vbCrLf &
              " AND (SELECT COUNT(CV.CODVENTA) FROM CONVENTAS CV WHERE CV.CODVENTA = V.CODVENTA) = 0 AND V.CODCOMPROBANTE = 2 " & vbCrLf &
              " ORDER BY FECCOMPROBANTE, NUMCOMPROBANTE "
        Try
            cmd = New SqlCommand
            cmd.Connection = cnn
            cmd.CommandText = sql
            cmd.CommandTimeout = 600000
            da = New SqlDataAdapter(cmd)
            da.Fill(dt)
        Catch ex As Exception
            MsgBox(ex.ToString)
            Return "Ha ocurrido un error al iniciar la integración. Verifique los parametros!"
        Finally
            ser.Cerrar(cnn)
        End Try

        Try
            cmd = New SqlCommand
            ser = New ABD
            cnn = New SqlConnection
            cnn = ser.Abrir
            'Transaccional 
            myTrans = cnn.BeginTransaction(IsolationLevel.ReadCommitted, "IntegracionContableVentas")
            cmd.Connection = cnn
            cmd.Transaction = myTrans
            sql = " DECLARE @CODCONVENTA NUMERIC(25), " & vbCrLf &
                  " @NUMVENTACON NUMERIC(18), @EMPRESA NUMERIC(9) " & vbCrLf &
                  " declare @Inicio char(30), @Fin char(20) " & vbCrLf &
                  " SET @EMPRESA = " & codEmpresa & "  " & vbCrLf &
                  " set @Inicio = (select pa.inicio from conparametro pa where codempresa = @EMPRESA) " & vbCrLf &
                  " set @Fin    = (select pa.fin from conparametro pa where codempresa = @EMPRESA)   " & vbCrLf &
                  " SET @CODCONVENTA = (SELECT ISNULL(MAX(CODCONVENTAS),0) FROM CONVENTAS WITH (UPDLOCK, HOLDLOCK)) " & vbCrLf &
                  " SET @NUMVENTACON = (SELECT isnull(MAX(NUMVENTA), 0) AS maximo FROM CONVENTAS WITH (UPDLOCK, HOLDLOCK) WHERE CODEMPRESA = @EMPRESA and FECCOMPROBANTE between @inicio and @fin) " & vbCrLf &
                  " SELECT @CODCONVENTA AS CODCONVENTA, @NUMVENTACON AS NUMVENTACON "
            cmd.CommandText = sql
            cmd.CommandTimeout = 600000
            dr = cmd.ExecuteReader
            dr.Read()
            numVenta = dr("NUMVENTACON")
            codVenta = dr("CODCONVENTA")
            dr.Close()
            sql = ""

            For a As Integer = 0 To dt.Rows.Count - 1
                codVenta = codVenta + 1
                numVenta = numVenta + 1
                ConceptoE = "F.Nº:" & dt.Rows(a)("NUMCOMPROBANTE") & "-" & dt.Rows(a)("CLIENTE")
                If ConceptoE.Length > 80 Then
                    ConceptoE = ConceptoE.Substring(0, 80)
                End If
                sql = ""
                Cotizacion = dt.Rows(a)("COTIZACION1")
                Cotizacion = Cotizacion.Replace(".", "")
                Cotizacion = Cotizacion.Replace(",", ".")
                Cotizacion1 = dt.Rows(a)("COTIZACION2")
                Cotizacion1 = Cotizacion1.Replace(".", "")
                Cotizacion1 = Cotizacion1.Replace(",", ".")
                Dim CODPLANCUENTACONTADO As String = dt.Rows(a)("CUENTADEBECONTADO")
                Dim CODPLANCUENTACREDITO As String = dt.Rows(a)("CUENTADEBECREDITO")
                If Val(CODPLANCUENTACONTADO) = 0 Then
                    CODPLANCUENTACONTADO = "NULL"
                End If
                If Val(CODPLANCUENTACREDITO) = 0 Then
                    CODPLANCUENTACREDITO = "NULL"
                End If

                sql = " DECLARE @RV INT " & vbCrLf &
                        " EXEC @RV = [DBO].[P_INSERTAR_LIBROVENTA] " & vbCrLf &
                        " " & codVenta & ", " & vbCrLf &
                        " " & numVenta & ", " & vbCrLf &
                        " " & dt.Rows(a)("CODVENTA") & " , " & vbCrLf &
                        " " & dt.Rows(a)("CODCOMPROBANTE") & " , " & vbCrLf &
                        " " & dt.Rows(a)("CODSUCURSAL") & " , " & vbCrLf &
                        " " & dt.Rows(a)("CODMONEDA") & ", " & vbCrLf &
                        " " & dt.Rows(a)("CODCLIENTE") & ", " & vbCrLf &
                        " '" & dt.Rows(a)("NUMCOMPROBANTE").ToString().Replace("'", "''") & "', " & vbCrLf &
                        " '" & dt.Rows(a)("FECCOMPROBANTE") & "', " & vbCrLf &
                        " " & dt.Rows(a)("TIPOIVA") & " , " & vbCrLf &
                        " " & Cotizacion & " , " & vbCrLf &
                        " " & Cotizacion1 & " , " & vbCrLf &
                        " " & CodCentroCosto & " , " & vbCrLf &
                        " '" & dt.Rows(a)("CLIENTE").ToString().Replace("'", "''") & "', " & vbCrLf &
                        " " & dt.Rows(a)("ANULADO") & " , " & vbCrLf &
                        " '" & ConceptoE.Replace("'", "''") & "', " & vbCrLf &
                        " " & CODPLANCUENTACONTADO & ", " & vbCrLf &
                        " " & CODPLANCUENTACREDITO & ", " & vbCrLf &
                        " " & dt.Rows(a)("DECIMALES") & " , " & vbCrLf &
                        " " & candecimalesimporte & " , " & vbCrLf &
                        " " & dt.Rows(a)("MODALIDADPAGO") & " , " & vbCrLf &
                        " " & codUsuario & ", " & vbCrLf &
                        " " & codEmpresa & ", " & vbCrLf &
                        " '" & Replace(numTipoCliente, "'", "''") & "', " & vbCrLf &
                        " " & dt.Rows(a)("IMPUTAIVA") & ", " & vbCrLf &
                        " " & dt.Rows(a)("IMPUTAIRE") & ", " & vbCrLf &
                        " " & dt.Rows(a)("IMPUTAIRP_RSP") & ", " & vbCrLf &
                        " " & dt.Rows(a)("NOIMPUTA") & " "
                cmd.CommandText = sql
                cmd.CommandTimeout = 6000000
                cmd.ExecuteNonQuery()

            Next
            Dim correcto As String = ""
            Try
                If dt.Rows.Count > 0 Then
                    NumRegistros = dt.Rows.Count
                Else
                    NumRegistros = 0
                End If

            Catch ex As Exception
                MsgBox(ex.ToString)
            Finally
                dr.Close()
            End Try
            If NumRegistros = 0 Then
                correcto = "No existen comprobantes para la integración!"
            ElseIf NumRegistros = 1 Then
                correcto = "Se ha Integrado 1 Comprobante ..."
            Else
                correcto = "Se han Integrado " & NumRegistros & " Comprobantes..."
            End If

            myTrans.Commit()
            Return correcto
        Catch ex As Exception
            MsgBox(ex.ToString)
            Try
                If myTrans IsNot Nothing AndAlso myTrans.Connection IsNot Nothing AndAlso myTrans.Connection Is cnn Then myTrans.Rollback("IntegracionContableVentas")
            Catch elamado As SqlException
                If myTrans.Connection IsNot Nothing Then
                    Return "Ha ocurrido un error al iniciar la integración. Verifique los parametros!"
                End If
            End Try


            Return "Ha ocurrido un error al iniciar la integración. Verifique los parametros!"
        Finally
            ser.Cerrar(cnn)
        End Try

    End Function


#End Region

#End Region

End Class

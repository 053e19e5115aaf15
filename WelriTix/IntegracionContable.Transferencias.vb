#Region "Imports"
Imports System.Data.SqlClient
Imports System.Data.DataSet
Imports System.Data
Imports BD
Imports SentLibroVentas
Imports SentLibroCompra
Imports Funcion
Imports SentParametros
#End Region

Partial Public Class IntegracionContable

#Region "Atributos"

    ' Variables requeridas por esta clase de objeto


#End Region

#Region "Metodos Generados"


#Region "Transferencias"

    Public Function Transferencias( _
    ByVal codEmpresa As Long, _
    ByVal codUsuario As Long, _
    ByVal CodModulo As Long, _
    ByVal candecimalesimporte As Integer, _
    ByVal codMonedaPrincipal As Long, _
    ByVal CodSucursal As Long, _
    ByVal CodCentroCosto As Long, _
    ByVal condicionesTransferencias As String, _
    ByVal Tipo As Byte) As String

        Dim mensaje As String
        Dim registros As Long

        dt = New DataTable
        dt = sentFuncion.Moneda_Cotizacion(codEmpresa, codMonedaPrincipal, Now.ToShortDateString).Tables("Table")

        cotizacion1 = CStr(dt.Rows(0)("Cotizacion1venta"))
        cotizacion1 = cotizacion1.Replace(".", "")
        cotizacion1 = cotizacion1.Replace(",", ".")

        cotizacion2 = CStr(dt.Rows(0)("Cotizacion2venta"))
        cotizacion2 = cotizacion2.Replace(".", "")
        cotizacion2 = cotizacion2.Replace(",", ".")

        sql = ""

        If Tipo = 1 Then

            sql = " DECLARE @CODTRANSFERENCIA NUMERIC(18),@NUMTRANSFERENCIA VARCHAR(10),@CODMONEDA NUMERIC(18)" & _
                  "  DECLARE @CODSUCURSAL NUMERIC(5),@CODUSUARIO NUMERIC(5),@CODEMPRESA NUMERIC(5)" & _
                  "  DECLARE @CODSUCURSALORIGEN NUMERIC(5), @CODSUCURSALDESTINO NUMERIC(5)" & _
                  "  DECLARE @CODCOMPROBANTE NUMERIC(18), @FECHATRANSFERENCIA DATETIME" & _
                  "  DECLARE @COTIZACION1 NUMERIC(18,5), @COTIZACION2 NUMERIC(18,5)" & _
                  "  DECLARE @COTIZACION1P NUMERIC(18,5), @COTIZACION2P NUMERIC(18,5),@CODMONEDAP NUMERIC(18)" & _
                  "  DECLARE @CENTROCOSTO NUMERIC(18)" & _
                  "  DECLARE @EMPRESA NUMERIC(18),@USUARIO NUMERIC(18)" & _
                  "  DECLARE @CANDECIMALES INTEGER, @CANDECIMALESIMPORTE INTEGER, @DECIMALES INTEGER" & _
                  "  DECLARE @CODASIENTO NUMERIC(18)" & _
                  "  DECLARE @COMENTARIOD VARCHAR(100),@COMENTARIOH VARCHAR(100)" & _
                  "  DECLARE @MONEDAPRINCIPAL NUMERIC(18)" & _
                  "  DECLARE @NUMMOVIMIENTO NUMERIC(18)" & _
                  "  DECLARE @CODSISTEMAS NUMERIC(18)" & _
                  "  DECLARE @CODMODULO NUMERIC(18)" & _
                  "  DECLARE @CODDETASIENTO NUMERIC(18)" & _
                  "  DECLARE @CUENTA NUMERIC(18)" & _
                  "  DECLARE @IMPORTE NUMERIC(18,5)" & _
                  "  DECLARE @CONTADOR NUMERIC(18)" & _
                  "  DECLARE @ORDEN INT" & _
                  "  DECLARE @SUMADEBE AS NUMERIC(18,5), @SUMAHABER AS NUMERIC(18,5), @DIFERENCIA AS NUMERIC(18,5)" & _
                  "  DECLARE @ULTIMALINEADEBE INT, @ULTIMALINEAHABER INT" & _
                  "  SET @CONTADOR = 0" & _
                  "  SET @EMPRESA = " & codEmpresa & _
                  "  SET @USUARIO = " & codUsuario & _
                  "  SET @CENTROCOSTO = " & CodCentroCosto & _
                  "  SET @MONEDAPRINCIPAL = " & codMonedaPrincipal & _
                  "  SET @COTIZACION1P = " & cotizacion1 & _
                  "  SET @COTIZACION2P = " & cotizacion2 & _
                  "  /*TRANSFERENCIA*/" & _
                  "  DECLARE CURSORTRANFERENCIA CURSOR STATIC FOR" & _
                  "  SELECT TR.CODTRANSFERENCIA AS CODTRANSFERENCIA," & _
                  "  RTRIM(TR.NUMTRANSFERENCIA) AS NUMTRANSFERENCIA," & _
                  "  TR.CODMONEDA AS CODMONEDA," & _
                  "  TR.CODSUCURSAL AS CODSUCURSALORIGEN," & _
                  "  TR.SUCURSALDESTINO AS CODSUCURSALDESTINO," & _
                  "  TR.CODUSUARIO AS CODUSUARIO," & _
                  "  TR.CODEMPRESA AS CODEMPRESA ," & _
                  "  TR.CODCOMPROBANTE AS CODCOMPROBANTE," & _
                  "  TR.FECHATRANSFERENCIA AS FECHATRANSFERENCIA," & _
                  "  TR.COTIZACION1 AS COTIZACION1," & _
                  "  TR.COTIZACION2 AS COTIZACION2" & _
                  "  FROM TRANFERENCIA TR" & _
                  "  INNER JOIN SUCURSAL S ON TR.CODSUCURSAL = S.CODSUCURSAL" & _
                  "  INNER JOIN SUCURSAL SD ON TR.SUCURSALDESTINO = SD.CODSUCURSAL" & _
                  "  WHERE" & _
                  "  TR.CODEMPRESA = @EMPRESA" & _
                  "  AND (SELECT COUNT(MA.CODTRANSFERENCIA) FROM MOVIASIENTOMOVI MA WHERE MA.CODTRANSFERENCIA = TR.CODTRANSFERENCIA) = 0" & _
                  "  AND (SELECT COUNT(TD.CODPRODUCTO) FROM TRANSFERENCIASDETALLE TD INNER JOIN CUENTASUCURSAL CS ON" & _
                  "  TD.CODPRODUCTO = CS.CODPRODUCTO AND CS.CODSUCURSAL = TR.CODSUCURSAL WHERE" & _
                  "  CS.CUENTAMERCADERIA IS NULL AND TD.CODTRANSFERENCIA = TR.CODTRANSFERENCIA) = 0" & _
                  "  AND (SELECT COUNT(TD.CODPRODUCTO) FROM TRANSFERENCIASDETALLE TD INNER JOIN CUENTASUCURSAL CS ON" & _
                  "  TD.CODPRODUCTO = CS.CODPRODUCTO AND CS.CODSUCURSAL = TR.SUCURSALDESTINO WHERE" & _
                  "  CS.CUENTAMERCADERIA IS NULL AND TD.CODTRANSFERENCIA = TR.CODTRANSFERENCIA) = 0" & _
                  "  AND (SELECT COUNT(TD.CODPRODUCTO) FROM TRANSFERENCIASDETALLE TD INNER JOIN CUENTASUCURSAL CS ON" & _
                  "  TD.CODPRODUCTO = CS.CODPRODUCTO AND CS.CODSUCURSAL = TR.CODSUCURSAL WHERE TD.CODTRANSFERENCIA = TR.CODTRANSFERENCIA) = " & _
                  " (SELECT COUNT(TD.CODPRODUCTO) FROM TRANSFERENCIASDETALLE TD WHERE TD.CODTRANSFERENCIA" & _
                  "  = TR.CODTRANSFERENCIA)" & _
                  "  AND (SELECT COUNT(TD.CODPRODUCTO) FROM TRANSFERENCIASDETALLE TD INNER JOIN CUENTASUCURSAL CS ON" & _
                  "  TD.CODPRODUCTO = CS.CODPRODUCTO AND CS.CODSUCURSAL = TR.SUCURSALDESTINO WHERE TD.CODTRANSFERENCIA = TR.CODTRANSFERENCIA) = " & _
                  " (SELECT COUNT(TD.CODPRODUCTO) FROM TRANSFERENCIASDETALLE TD WHERE TD.CODTRANSFERENCIA = TR.CODTRANSFERENCIA)" & _
                  "  " & condicionesTransferencias & _
                  "  ORDER BY FECHATRANSFERENCIA, NUMTRANSFERENCIA" & _
                  "  SET @CODASIENTO = (SELECT ISNULL(MAX(CODASIENTO),0) + 1 FROM MOVIASIENTO)" & _
                  "  SET @NUMMOVIMIENTO = (SELECT ISNULL(MAX(NUMMOVIMIENTO),0) + 1 FROM MOVIASIENTO)" & _
                  "  SET @CODSISTEMAS = (SELECT MAX(CODSISTEMAS) FROM SISTEMAS WHERE NUMSISTEMAS = '2' AND CODEMPRESA = @EMPRESA)" & _
                  "  SET @CODMODULO = " & CodModulo & _
                  "  OPEN CURSORTRANFERENCIA" & _
                  "  FETCH NEXT FROM CURSORTRANFERENCIA INTO @CODTRANSFERENCIA,@NUMTRANSFERENCIA,@CODMONEDA,@CODSUCURSALORIGEN,@CODSUCURSALDESTINO," & _
                  "  @CODUSUARIO,@CODEMPRESA,@CODCOMPROBANTE, @FECHATRANSFERENCIA,@COTIZACION1, @COTIZACION2" & _
                  "  WHILE @@FETCH_STATUS = 0" & _
                  "  BEGIN" & _
                  "  SET @CONTADOR = @CONTADOR + 1" & _
                  "  /*MOVIASIENTO*/" & _
                  "  INSERT INTO MOVIASIENTO(CODASIENTO, CODSUCURSAL, CODSISTEMAS, CODMODULO, CODUSUARIO, CODEMPRESA," & _
                  "  CODCENTRO, NUMMOVIMIENTO, FECGRA, CODMONEDA, FECHAASIENTO, COTIZACION1, COTIZACION2)" & _
                  "  VALUES(@CODASIENTO,@CODSUCURSALDESTINO,@CODSISTEMAS, @CODMODULO, @USUARIO,@EMPRESA, " & _
                  " @CENTROCOSTO, @NUMMOVIMIENTO,GETDATE(),@MONEDAPRINCIPAL,@FECHATRANSFERENCIA,@COTIZACION1P,@COTIZACION2P)" & _
                  "  SET @SUMADEBE = 0" & _
                  "  SET @SUMAHABER = 0" & _
                  "  SET @DIFERENCIA = 0" & _
                  "  SET @CODDETASIENTO = 0" & _
                  "  SET @COMENTARIOD = 'Transferencia Nº: '+ @NUMTRANSFERENCIA" & _
                  "  SET @COMENTARIOH = 'Transferencia Nº: '+ @NUMTRANSFERENCIA" & _
                  "  /*MOVIASIENTOMOVI*/" & _
                  "  INSERT INTO MOVIASIENTOMOVI(CODTRANSFERENCIA, CODASIENTO)" & _
                  "  VALUES(@CODTRANSFERENCIA, @CODASIENTO)" & _
                  "  DECLARE CURSORDETALLE CURSOR STATIC FOR" & _
                  "  /*Debe*/" & _
                  "  SELECT 1 AS ORDEN, CS.CUENTAMERCADERIA AS CUENTA," & _
                  "  SUM(DTR.COSTOPROMEDIO * DTR.CANTIDADTRANFERENCIA * @COTIZACION1) AS IMPORTE" & _
                  "  FROM TRANSFERENCIASDETALLE DTR" & _
                  "  INNER JOIN CUENTASUCURSAL CS ON DTR.CODPRODUCTO = CS.CODPRODUCTO AND CS.CODSUCURSAL = @CODSUCURSALDESTINO" & _
                  "  WHERE DTR.CODTRANSFERENCIA = @CODTRANSFERENCIA" & _
                  "  GROUP BY CS.CUENTAMERCADERIA" & _
                  "  /*Haber*/" & _
                  "  UNION ALL" & _
                  "  SELECT 2 AS ORDEN, CS.CUENTAMERCADERIA AS CUENTA," & _
                  "  SUM(DTR.COSTOPROMEDIO * DTR.CANTIDADTRANFERENCIA * @COTIZACION1) AS IMPORTE" & _
                  "  FROM TRANSFERENCIASDETALLE DTR" & _
                  "  INNER JOIN CUENTASUCURSAL CS ON DTR.CODPRODUCTO = CS.CODPRODUCTO AND CS.CODSUCURSAL = @CODSUCURSALORIGEN" & _
                  "  WHERE DTR.CODTRANSFERENCIA = @CODTRANSFERENCIA" & _
                  "  GROUP BY CS.CUENTAMERCADERIA" & _
                  "  ORDER BY ORDEN" & _
                  "  OPEN CURSORDETALLE" & _
                  "  FETCH NEXT FROM CURSORDETALLE INTO @ORDEN, @CUENTA, @IMPORTE" & _
                  "  WHILE @@FETCH_STATUS = 0" & _
                  "  BEGIN" & _
                  "  IF @ORDEN = 1" & _
                  "  BEGIN" & _
                  "  IF @IMPORTE > 0" & _
                  "  BEGIN" & _
                  "  SET @CODDETASIENTO = @CODDETASIENTO + 1" & _
                  "  /*MoviAsientoDet Debe */" & _
                  "  INSERT INTO MOVIASIENTODET(CODDETASIENTO, CODASIENTO, CODPLANCUENTA, COMENTARIO, IMPORTEDEBE, IMPORTEHABER) " & _
                  " VALUES(@CODDETASIENTO, @CODASIENTO, @CUENTA, @COMENTARIOD, ROUND(@IMPORTE,0), 0)" & _
                  "  SET @ULTIMALINEADEBE = @CODDETASIENTO" & _
                  "  SET @SUMADEBE = @SUMADEBE + ROUND(@IMPORTE,0)" & _
                  "  END" & _
                  "  END" & _
                  "  ELSE" & _
                  "  BEGIN" & _
                  "  IF @IMPORTE > 0" & _
                  "  BEGIN" & _
                  "  SET @CODDETASIENTO = @CODDETASIENTO + 1" & _
                  "  /*MoviAsientoDet Haber */" & _
                  "  INSERT INTO MOVIASIENTODET(CODDETASIENTO, CODASIENTO, CODPLANCUENTA, COMENTARIO, IMPORTEDEBE, IMPORTEHABER) " & _
                  " VALUES(@CODDETASIENTO, @CODASIENTO, @CUENTA, @COMENTARIOH,0, ROUND(@IMPORTE,0))" & _
                  "  SET @ULTIMALINEAHABER = @CODDETASIENTO" & _
                  "  SET @SUMAHABER = @SUMAHABER + ROUND(@IMPORTE,0)" & _
                  "  END" & _
                  "  END" & _
                  "  FETCH NEXT FROM CURSORDETALLE INTO @ORDEN, @CUENTA, @IMPORTE" & _
                  "  END" & _
                  "  CLOSE CURSORDETALLE" & _
                  "  DEALLOCATE CURSORDETALLE" & _
                  "  IF @SUMADEBE > @SUMAHABER" & _
                  "  BEGIN" & _
                  "  SET @DIFERENCIA = @SUMADEBE  - @SUMAHABER" & _
                  "  UPDATE MOVIASIENTODET SET IMPORTEHABER = IMPORTEHABER + @DIFERENCIA" & _
                  "  WHERE CODASIENTO = @CODASIENTO AND CODDETASIENTO = @ULTIMALINEAHABER" & _
                  "  END" & _
                  "  IF @SUMADEBE < @SUMAHABER" & _
                  "  BEGIN" & _
                  "  SET @DIFERENCIA = @SUMAHABER  - @SUMADEBE" & _
                  "  UPDATE MOVIASIENTODET SET IMPORTEDEBE = IMPORTEDEBE + @DIFERENCIA" & _
                  "  WHERE CODASIENTO = @CODASIENTO AND CODDETASIENTO = @ULTIMALINEADEBE" & _
                  "  END" & _
                  "  SET @SUMADEBE = 0" & _
                  "  SET @SUMAHABER = 0" & _
                  "  SET @DIFERENCIA = 0" & _
                  "  SET @CODASIENTO = @CODASIENTO + 1" & _
                  "  FETCH NEXT FROM CURSORTRANFERENCIA INTO @CODTRANSFERENCIA,@NUMTRANSFERENCIA,@CODMONEDA,@CODSUCURSALORIGEN,@CODSUCURSALDESTINO," & _
                  "  @CODUSUARIO,@CODEMPRESA,@CODCOMPROBANTE, @FECHATRANSFERENCIA,@COTIZACION1, @COTIZACION2" & _
                  "  SET @NUMMOVIMIENTO = @NUMMOVIMIENTO + 1" & _
                  "  END" & _
                  "  CLOSE CURSORTRANFERENCIA" & _
                  "  DEALLOCATE CURSORTRANFERENCIA" & _
                  "  SELECT @CONTADOR AS CONTADOR "

        End If

        Try
            ser = New ABD
            cnn = New SqlConnection
            cnn = ser.Abrir()
            myTrans = Me.cnn.BeginTransaction(IsolationLevel.ReadCommitted, "IntegracionTransferencias")

            cmd.Connection = cnn
            cmd.Transaction = myTrans
            cmd.CommandText = sql
            cmd.CommandTimeout = 300000
            dr = cmd.ExecuteReader
            mensaje = ""
            Try
                dr.Read()
                registros = CLng(dr("CONTADOR"))
            Catch ex As Exception
                Throw
            Finally
                dr.Close()
            End Try
            If registros = 0 Then
                mensaje = "No existen comprobantes para la integración!"
            Else
                If detalleDevolucion Then
                    mensaje = "Se han Integrado " & registros & " Comprobantes..."
                Else
                    mensaje = "Registros Generados..."
                End If
            End If

            myTrans.Commit()
            Return mensaje

        Catch ex As Exception
            MsgBox(ex.ToString)
            Try
                myTrans.Rollback("IntegracionTransferencias")
            Catch excepcion2 As Exception
                If myTrans IsNot Nothing AndAlso myTrans.Connection IsNot Nothing Then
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

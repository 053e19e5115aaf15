' Records promissory notes in SQL Server (PAGARES headers and PAGARESDETALLE lines), deletes them,
' and reads them back as DataTables. Both insert methods run the same T-SQL batch inside a
' transaction on a connection from BD.ABD. That batch picks the next CODPAGARE, takes a
' per-terminal number from DETPC, inserts the header and returns the code and number, after which
' the VB code adds detail rows and commits. The read methods share the sqlc connection built in
' the constructor, the class-level cmd and reusable DataTable fields, so each read clears and
' refills the same table instance it returned before.
Imports System.Data.SqlClient
Public Class SentPagare

    Dim funcion As New Funcion.Funcion
    Dim auditoria As New SentAuditoria.Auditoria

    Dim ser As New BD.ABD
    Dim sqlc As SqlConnection
    ''' <summary>
    ''' Shared by the delete method, which replaces it, and by the three read methods; the insert
    ''' methods declare their own local command instead.
    ''' </summary>
    Dim cmd As New SqlCommand
    Dim myTrans As SqlTransaction
    Dim sql As String
    Private cnn As SqlConnection
    Private cnn2 As SqlConnection
    ''' <summary>
    ''' These tables are cleared and refilled on every call of their read method and the same
    ''' instance is returned each time, so a caller holding an earlier result sees it change.
    ''' </summary>
    Dim dtCodigo As New DataTable("CODIGO")
    Dim dtDescripcion As New DataTable("DESCRIPCION")
    Dim dr As SqlDataReader
    Dim da As SqlDataAdapter
    Dim dtDetalle As New DataTable("DETALLE")


    ''' <summary>
    ''' sqlc is only created here; the read methods open and close it through ser on each call.
    ''' </summary>
    Public Sub New()
        sqlc = New SqlConnection
    End Sub

    ''' <summary>
    ''' Returns the new CODPAGARE, or 0 when a SqlException rolls everything back. The header, one
    ''' detail row per dtFactura row and the audit entry all use the same command and transaction,
    ''' so they commit or roll back together. dtFactura must have the columns TotalFactura,
    ''' CodVenta, CodComprobanteFac and NroFactura.
    ''' </summary>
    Public Function InsertarPagareSimple(ByVal codcliente As Long, _
                                         ByVal fechapagare As String, _
                                         ByVal codcomprobante As Long, _
                                         ByVal numpagare As String, _
                                         ByVal dtFactura As DataTable, _
                                         ByVal totalfacturas As String, _
                                         ByVal codusuario As Long, _
                                         ByVal codempresa As Long, _
                                         ByVal codsucursal As Long, _
                                         ByVal ipmaquina As String,
                                         ByVal numCaja As Long) As Long
        Dim cmd As New SqlCommand
        Dim i As Integer
        Dim numpagarereal As String = ""
        Dim codPagare As Long
        Dim _TotalFact As String = ""

        Dim sqlt As SqlTransaction

        ser = New BD.ABD
        cnn = New SqlConnection
        cnn = ser.Abrir
        Dim totalfacreal2 As String = totalfacturas

        Try
            ' The transaction name given here is the one passed to Rollback in the Catch block.
            sqlt = cnn.BeginTransaction(IsolationLevel.ReadCommitted, "InsertarPagareSimple")
            cmd.Connection = cnn
            cmd.Transaction = sqlt
            ' CODPAGARE is MAX+1 over all of PAGARES, whatever the company. The note number starts
            ' at DETPC.ULTIMO+1 for this company, branch, terminal IP and comprobante, and the
            ' loop skips numbers already used in PAGARES for the same comprobante. Example: ULTIMO
            ' 41 gives '42'; if 42 exists it tries 43 and, if that is free, inserts 43 and writes
            ' 43 back to ULTIMO. Adding 1 converts the VARCHAR to int. The due date is today plus
            ' 30 days as dd/mm/yyyy text. If no DETPC row matches, the subquery yields NULL, not
            ' 1.
            sql = "DECLARE			
                    @EXISTE NUMERIC(18),  
                    @CODPAGARE NUMERIC(9),  
                    @CONDICION INTEGER, 
                    @NUMORDEN VARCHAR(20),
                    @NUMEROCOMPROBANTE VARCHAR(20),   
                    @NUMSUCURSAL AS CHAR(3),  
                    @NROTIMBRADO AS CHAR(3),
                    @FECHAVTOPAGARE AS VARCHAR(20)
                    SET @FECHAVTOPAGARE = (SELECT CONVERT(VARCHAR,DATEADD(DAY, 30, GETDATE()),103) )
                    SET @NUMSUCURSAL = " & codsucursal & "
                    SET @CODPAGARE = (SELECT ISNULL(MAX(CODPAGARE),0)+1 FROM PAGARES)
                    SET @CONDICION = 10  
                    SET @NUMORDEN = (SELECT ISNULL(D.ULTIMO + 1,1) AS ULTIMO FROM DETPC D  WHERE D.CODEMPRESA = " & codempresa & "    
                        AND D.CODSUCURSAL = @NUMSUCURSAL   
                        AND D.IP = @IPMAQUINA  
                        AND D.CODCOMPROBANTE = " & codcomprobante & "  )
WHILE @CONDICION = 10  
            	        BEGIN  
				            SET @EXISTE = (SELECT ISNULL(MAX(CODPAGARE),0) FROM PAGARES WHERE NUMPAGARE = @NUMORDEN AND CODCOMPROBANTE = " & codcomprobante & ")
            		    IF @EXISTE = 0  
            			    BEGIN  
            				    SET @NUMEROCOMPROBANTE = @NUMORDEN  
            				    SET @CONDICION = 20  
            			    END  
            		    ELSE  
            			    BEGIN  
            				    SET @NUMORDEN = @NUMORDEN + 1  
            			    END  
			        END
--- Empezamos la insersion
INSERT INTO PAGARES (CODPAGARE,CODCOMPROBANTE,NUMPAGARE,FECHAPAGARE,TOTALFACTURA,FECHAVTOPAGARE,CODCLIENTE,CODUSUARIO,FECGRA,CODEMPRESA, NUMCAJA) VALUES
(@CODPAGARE," & codcomprobante & ", @NUMEROCOMPROBANTE ,@FECHAPAGARE,@TOTALFACTURA, @FECHAVTOPAGARE ," & codcliente & "," & codusuario & ",GETDATE()," & codempresa & "," & numCaja & ")
--- Para el DetPC
UPDATE DETPC SET ULTIMO =  @NUMORDEN WHERE IP = @IPMAQUINA AND CODEMPRESA = " & codempresa & " AND CODSUCURSAL = " & codsucursal & " AND CODCOMPROBANTE = " & codcomprobante & " SELECT @CODPAGARE AS CODIGO, @NUMEROCOMPROBANTE AS NUMERO"
            cmd.CommandText = sql
            ' Only the IP, date and total are parameters; the numeric codes are concatenated into
            ' the text. The If turns a null argument into an empty string, so each parameter
            ' always has a value.
            cmd.Parameters.AddWithValue("@IPMAQUINA", If(ipmaquina, ""))
            cmd.Parameters.AddWithValue("@FECHAPAGARE", If(fechapagare, ""))
            ' The header total is sent exactly as received, unlike the detail totals below, which
            ' are normalized first.
            cmd.Parameters.AddWithValue("@TOTALFACTURA", If(totalfacreal2, ""))
            ' The batch ends with a SELECT, so the reader returns one row holding CODIGO and
            ' NUMERO. The reader must be closed before the same command runs the detail inserts.
            dr = cmd.ExecuteReader
            If dr.HasRows Then
                dr.Read()
                codPagare = dr("CODIGO")
                numpagarereal = dr("NUMERO")
                dr.Close()
            End If
            ' The header parameters are removed here, and the loop clears again for each row, so
            ' only the four detail values are bound.
            cmd.Parameters.Clear()
            For i = 0 To dtFactura.Rows.Count - 1
                ' Converts comma-decimal text to dot-decimal: '1.234,50' first loses the thousands
                ' dot to become '1234,50', then becomes '1234.50'.
                _TotalFact = dtFactura.Rows(i)("TotalFactura")
                _TotalFact = _TotalFact.Replace(".", "")
                _TotalFact = _TotalFact.Replace(",", ".")
                sql = "INSERT INTO PAGARESDETALLE(CODPAGARE,CODVENTA,CODCOMPROBANTE,NUMVENTA,TOTALVENTA,CODEMPRESA,FECGRA) VALUES (" & codPagare & ", @CODVENTA, @CODCOMPROBANTEFAC, @NUMVENTA, @TOTALVENTA, " & codempresa & ",getdate()) "
                cmd.CommandText = sql
                cmd.Parameters.Clear()
                cmd.Parameters.AddWithValue("@CODVENTA", dtFactura.Rows(i)("CodVenta"))
                cmd.Parameters.AddWithValue("@CODCOMPROBANTEFAC", dtFactura.Rows(i)("CodComprobanteFac"))
                cmd.Parameters.AddWithValue("@NUMVENTA", dtFactura.Rows(i)("NroFactura"))
                cmd.Parameters.AddWithValue("@TOTALVENTA", If(_TotalFact, ""))
                cmd.ExecuteNonQuery()
            Next
            cmd.Parameters.Clear()

            ' The audit gets the number chosen by the batch, plus text looked up for the branch,
            ' comprobante, currency code 1 and client name. cmd is passed with this connection and
            ' transaction attached.
            auditoria.InsertarMovimiento("Pagares Simple", funcion.Descripcion_Tabla("DESSUCURSAL", "SUCURSAL", "CODSUCURSAL", codsucursal, codempresa),
                                            funcion.Descripcion_Tabla("DESCOMPROBANTE", "TIPOCOMPROBANTE", "CODCOMPROBANTE", codcomprobante, codempresa) & "  ",
                                            numpagarereal,
                                            funcion.Descripcion_Tabla("DESMONEDA", "MONEDA", "CODMONEDA", 1, codempresa), 0, 0,
                                            fechapagare, Now.ToShortDateString, "CLIENTE : " & funcion.Descripcion_Tabla("RTRIM(APELLIDO) + ' ' + RTRIM(NOMBRE)", "CLIENTES", "CODCLIENTE", codcliente, codempresa),
                                            totalfacreal2, dtFactura.Rows.Count, 1, 0, 0, codusuario, codempresa, cmd)
            sqlt.Commit()
            InsertarPagareSimple = codPagare
        Catch ex As SqlException
            ' Rolling back to the name given in BeginTransaction undoes the header, the DETPC
            ' counter, the detail rows and anything else written through cmd.
            sqlt.Rollback("InsertarPagareSimple")
            InsertarPagareSimple = 0
        Finally
            ser.Cerrar(cnn)
        End Try
    End Function

    ''' <summary>
    ''' Deletes a note and its detail lines in one transaction and logs the removal. It returns True
    ''' on commit; on any failure it rolls back and rethrows, so it never returns False. dtfactura
    ''' is used only for its row count in the audit entry.
    ''' </summary>
    Public Function EliminarPagareSimple(ByVal codpagare As Long, _
                                        ByVal codempresa As Long, _
                                        ByVal codusuario As Long, _
                                        ByVal codsucursal As Long, _
                                        ByVal dtfactura As DataTable, _
                                        ByVal totalpagare As String, _
                                        ByVal numPagareReal As String, _
                                        ByVal fechapagare As String, _
                                        ByVal codcomprobante As Long, _
                                        ByVal codcliente As Long) As Boolean
        ser = New BD.ABD
        cnn = New SqlConnection
        ' Replaces the class-level cmd that the read methods also use; they set their own
        ' connection before executing it.
        cmd = New SqlCommand

        cnn = ser.Abrir
        Try
        myTrans = cnn.BeginTransaction(IsolationLevel.ReadCommitted, "EliminarPagareSimple")
        cmd.Connection = cnn
        cmd.Transaction = myTrans
        sql = ""
        ' The detail rows are deleted first so that none are left pointing to a CODPAGARE whose
        ' header is gone.
        sql = "DELETE PAGARESDETALLE WHERE CODPAGARE = " & codpagare
        cmd.CommandText = sql
        cmd.ExecuteNonQuery()

        sql = ""
        sql = "DELETE PAGARES WHERE CODPAGARE = " & codpagare
        cmd.CommandText = sql
        cmd.ExecuteNonQuery()

        ' Same audit call as in the insert, with the flag positions swapped: the insert passes
        ' 1,0,0 after the row count and the delete passes 0,0,1.
        auditoria.InsertarMovimiento("Pagares Simple", funcion.Descripcion_Tabla("DESSUCURSAL", "SUCURSAL", "CODSUCURSAL", codsucursal, codempresa),
                                   funcion.Descripcion_Tabla("DESCOMPROBANTE", "TIPOCOMPROBANTE", "CODCOMPROBANTE", codcomprobante, codempresa) & "  ",
                                   numPagareReal,
                                   funcion.Descripcion_Tabla("DESMONEDA", "MONEDA", "CODMONEDA", 1, codempresa), 0, 0,
                                   fechapagare, Now.ToShortDateString, "CLIENTE : " & funcion.Descripcion_Tabla("RTRIM(APELLIDO) + ' ' + RTRIM(NOMBRE)", "CLIENTES", "CODCLIENTE", codcliente, codempresa),
                                   totalpagare, dtfactura.Rows.Count, 0, 0, 1, codusuario, codempresa, cmd)

        myTrans.Commit()
        Return True
        Catch ex As Exception
            ' cmd.Transaction is only set after BeginTransaction succeeds, so this skips the
            ' rollback when the failure happened before that point.
            If cmd.Transaction IsNot Nothing Then myTrans.Rollback()
            Throw
        Finally
            ser.Cerrar(cnn)
        End Try

    End Function

    ''' <summary>
    ''' Lists every CODPAGARE of the company, highest first. Errors are swallowed, so after a
    ''' failure the returned table may be empty.
    ''' </summary>
    Public Function DsRecorrerCodigo(ByVal codempresa As Long,
                                 ByVal codcomprobante As Long) As DataTable

        dtCodigo.Rows.Clear()
        ser.Abrir(sqlc)
        sql = ""
        sql = "SELECT ISNULL(CODPAGARE,0) AS CODPAGARE FROM PAGARES WHERE CODEMPRESA = " & codempresa & " ORDER BY CODPAGARE DESC"
        Try
            cmd.CommandText = sql
            cmd.Connection = sqlc
            da = New SqlDataAdapter(cmd)
            da.Fill(dtCodigo)
        Catch ex As Exception
        Finally
            ser.Cerrar(sqlc)
        End Try
        Return dtCodigo
    End Function

    ''' <summary>
    ''' Returns the header of one note with its client and comprobante type. Because of the inner
    ''' joins, a note whose client or comprobante row is missing returns no row. FECHAPAGARE comes
    ''' back as dd/mm/yyyy text, and TOTALFACTURA is cast to DECIMAL(18,0), which drops the
    ''' decimals. Errors are swallowed.
    ''' </summary>
    Public Function DsRecorrerDescripcion(ByVal codigo_de_busqueda As Long) As DataTable
        ser.Abrir(sqlc)
        dtDescripcion.Rows.Clear()
        sql = ""
        sql = "SELECT 
        ISNULL(PS.CODPAGARE,0) AS CODPAGARE,
        ISNULL(PS.CODCOMPROBANTE,0) AS CODCOMPROBANTE,
        RTRIM(ISNULL(TC.NUMTIPOCOMPRO,'')) AS NUMTIPOCOMPRO,
        RTRIM(ISNULL(TC.DESCOMPROBANTE,'')) AS DESCOMPROBANTE,
        RTRIM(ISNULL(PS.NUMPAGARE,'')) AS NUMPAGARE,
        ISNULL(PS.CODCLIENTE,0) AS CODCLIENTE,
        RTRIM(ISNULL(C.NUMCLIENTE,'')) AS NUMCLIENTE,
        RTRIM(RTRIM(ISNULL(APELLIDO,'')) + '' + RTRIM(ISNULL(NOMBRE,''))) AS CLIENTE,
        ISNULL(CONVERT(VARCHAR,FECHAPAGARE,103),'') AS FECHAPAGARE,
        ISNULL(CAST(PS.TOTALFACTURA AS DECIMAL(18,0)),0) AS TOTALFACTURA 
        FROM PAGARES PS
        INNER JOIN CLIENTES C ON PS.CODCLIENTE = C.CODCLIENTE
        INNER JOIN TIPOCOMPROBANTE TC ON PS.CODCOMPROBANTE = TC.CODCOMPROBANTE
WHERE PS.CODPAGARE = " & codigo_de_busqueda

        Try
            cmd.Connection = sqlc
            cmd.CommandText = sql
            da = New SqlDataAdapter(cmd)
            da.Fill(dtDescripcion)
        Catch ex As Exception
        Finally
            ser.Cerrar(sqlc)
        End Try

        Return dtDescripcion
    End Function

    ''' <summary>
    ''' Returns the detail lines of one note with the sale number and comprobante code. The inner
    ''' joins drop any line whose sale or comprobante row is missing. Errors are shown in a message
    ''' box, and the table is still returned.
    ''' </summary>
    Public Function DsRecorrerDetalle(ByVal codigo As Long) As DataTable

        ser.Abrir(sqlc)
        dtDetalle.Rows.Clear()
        sql = ""
        sql = "SELECT 
               ISNULL(PGS.CODPAGARE,0) AS CODPAGARE,
               ISNULL(V.CODVENTA,0) AS CODVENTA,
               ISNULL(PGS.CODCOMPROBANTE,0) AS CODCOMPROBANTE,
               ISNULL(TC.NUMTIPOCOMPRO,'') AS NUMCOMPRO,
               ISNULL(V.NUMVENTA,'') AS NUMVENTA,
               ISNULL(TOTALVENTA,0) AS TOTALVENTA
               FROM PAGARESDETALLE PGS 
               LEFT JOIN PAGARES PG ON PGS.CODPAGARE = PG.CODPAGARE
               INNER JOIN TIPOCOMPROBANTE TC ON PGS.CODCOMPROBANTE = TC.CODCOMPROBANTE
               INNER JOIN VENTAS V ON PGS.CODVENTA = V.CODVENTA 
WHERE PGS.CODPAGARE = " & codigo

        Try
            cmd.CommandText = sql
            cmd.Connection = sqlc
            da = New SqlDataAdapter(cmd)
            da.Fill(dtDetalle)
        Catch ex As Exception
            MsgBox(ex.ToString)
        Finally
            ser.Cerrar(sqlc)
        End Try

        Return dtDetalle

    End Function

    ''' <summary>
    ''' Runs the same header batch as InsertarPagareSimple, then adds a single detail row for the
    ''' sale given by codventa, codcomproventa and numventa. Returns CODPAGARE, or 0 after a
    ''' rollback on SqlException. totalventa is stored as received, without the dot/comma
    ''' conversion, and no audit entry is written.
    ''' </summary>
    Public Function InsertarPagareDesdePantallaVentas(ByVal codcliente As Long, _
                                         ByVal fechapagare As String, _
                                         ByVal codcomprobante As Long, _
                                         ByVal numpagare As String, _
                                         ByVal codventa As Long, _
                                         ByVal codcomproventa As Long, _
                                         ByVal numventa As String, _
                                         ByVal totalventa As String, _
                                         ByVal totalfacturas As String, _
                                         ByVal codusuario As Long, _
                                         ByVal codempresa As Long, _
                                         ByVal codsucursal As Long, _
                                         ByVal ipmaquina As String,
                                         ByVal numCaja As Long) As Long
        Dim cmd As New SqlCommand
        Dim numpagarereal As String = ""
        Dim codPagare As Long
        Dim myTrans As SqlTransaction
        ser = New BD.ABD
        cnn = New SqlConnection


        cnn = ser.Abrir
        Dim totalfacreal2 As String = totalfacturas
        Try
            ' The transaction is named InsertarPagareSimple, and the Rollback below uses the same
            ' name.
            myTrans = cnn.BeginTransaction(IsolationLevel.ReadCommitted, "InsertarPagareSimple")
            cmd.Connection = cnn
            cmd.Transaction = myTrans
            sql = "DECLARE			
                    @EXISTE NUMERIC(18),  
                    @CODPAGARE NUMERIC(9),  
                    @CONDICION INTEGER, 
                    @NUMORDEN VARCHAR(20),
                    @NUMEROCOMPROBANTE VARCHAR(20),   
                    @NUMSUCURSAL AS CHAR(3),  
                    @NROTIMBRADO AS CHAR(3),
                    @FECHAVTOPAGARE AS VARCHAR(20)
                    SET @FECHAVTOPAGARE = (SELECT CONVERT(VARCHAR,DATEADD(DAY, 30, GETDATE()),103) )
                    SET @NUMSUCURSAL = " & codsucursal & "
                    SET @CODPAGARE = (SELECT ISNULL(MAX(CODPAGARE),0)+1 FROM PAGARES)
                    SET @CONDICION = 10  
                    SET @NUMORDEN = (SELECT ISNULL(D.ULTIMO + 1,1) AS ULTIMO FROM DETPC D  WHERE D.CODEMPRESA = " & codempresa & "    
                        AND D.CODSUCURSAL = @NUMSUCURSAL   
                        AND D.IP = @IPMAQUINA  
                        AND D.CODCOMPROBANTE = " & codcomprobante & "  )
WHILE @CONDICION = 10  
            	        BEGIN  
				            SET @EXISTE = (SELECT ISNULL(MAX(CODPAGARE),0) FROM PAGARES WHERE NUMPAGARE = @NUMORDEN AND CODCOMPROBANTE = " & codcomprobante & ")
            		    IF @EXISTE = 0  
            			    BEGIN  
            				    SET @NUMEROCOMPROBANTE = @NUMORDEN  
            				    SET @CONDICION = 20  
            			    END  
            		    ELSE  
            			    BEGIN  
            				    SET @NUMORDEN = @NUMORDEN + 1  
            			    END  
			        END
--- Empezamos la insersion
INSERT INTO PAGARES (CODPAGARE,CODCOMPROBANTE,NUMPAGARE,FECHAPAGARE,TOTALFACTURA,FECHAVTOPAGARE,CODCLIENTE,CODUSUARIO,FECGRA,CODEMPRESA, NUMCAJA) VALUES
(@CODPAGARE," & codcomprobante & ", @NUMEROCOMPROBANTE ,@FECHAPAGARE,@TOTALFACTURA, @FECHAVTOPAGARE ," & codcliente & "," & codusuario & ",GETDATE()," & codempresa & "," & numCaja & ")
--- Para el DetPC
UPDATE DETPC SET ULTIMO =  @NUMORDEN WHERE IP = @IPMAQUINA AND CODEMPRESA = " & codempresa & " AND CODSUCURSAL = " & codsucursal & " AND CODCOMPROBANTE = " & codcomprobante & " SELECT @CODPAGARE AS CODIGO, @NUMEROCOMPROBANTE AS NUMERO"
            cmd.CommandText = sql
            cmd.Parameters.AddWithValue("@IPMAQUINA", If(ipmaquina, ""))
            cmd.Parameters.AddWithValue("@FECHAPAGARE", If(fechapagare, ""))
            cmd.Parameters.AddWithValue("@TOTALFACTURA", If(totalfacreal2, ""))
            dr = cmd.ExecuteReader
            If dr.HasRows Then
                dr.Read()
                codPagare = dr("CODIGO")
                numpagarereal = dr("NUMERO")
                dr.Close()
            End If

            ' Parameters are not cleared here, so @IPMAQUINA, @FECHAPAGARE and @TOTALFACTURA stay
            ' bound next to the two new ones; the statement only uses the new ones.
            sql = "INSERT INTO PAGARESDETALLE(CODPAGARE,CODVENTA,CODCOMPROBANTE,NUMVENTA,TOTALVENTA,CODEMPRESA,FECGRA) VALUES (" & codPagare & ", " & codventa & ", " & codcomproventa & ", @NUMVENTA, @TOTALVENTA, " & codempresa & ",getdate()) "
            cmd.CommandText = sql
            cmd.Parameters.AddWithValue("@NUMVENTA", If(numventa, ""))
            cmd.Parameters.AddWithValue("@TOTALVENTA", If(totalventa, ""))
            cmd.ExecuteNonQuery()
            ' The header, the DETPC counter update and this single detail row are committed
            ' together.
            myTrans.Commit()
            InsertarPagareDesdePantallaVentas = codPagare
        Catch ex As SqlException
            myTrans.Rollback("InsertarPagareSimple")
            InsertarPagareDesdePantallaVentas = 0
        Finally
            ser.Cerrar(cnn)
        End Try
    End Function

End Class

Imports System.Data.SqlClient
Imports BD.ABD
Public Class SentDebitos
    Dim sql As String
    Dim sentfuncion As New Funcion.Funcion
    Dim auditoria As New SentAuditoria.Auditoria
    Dim cmd As New SqlCommand
    Dim ds As DataSet
    Dim dr, dar As SqlDataReader
    Dim da As SqlDataAdapter
    Dim cnn As SqlConnection
    Dim myTrans As SqlTransaction
    Dim dtCodigo As DataTable
    Dim i As Integer
    Private strFecha As String
    Private formato As New System.Globalization.CultureInfo("es-PY", True)
    Private fechaActual As DateTime
    Private b As DateTime
    Private detordenpago As New DataTable("DETALLE")
    Private detOrdenes As New DataTable("DETALLE")

    Public Function Insertar(ByVal Codbanco As Long, ByVal numcuenta As String, ByVal numboleta As Long, ByVal CodtipoDebito As Long, _
                             ByVal FECHA As String, ByVal Importe As String, ByVal numcedula As String, ByVal nombre As String, _
                             ByVal apellido As String, ByVal autorizado As String, ByVal CIAutorizado As String, _
                             ByVal nombrebene As String, ByVal cotizacion1 As String, ByVal cotizacion2 As String, ByVal codusuario As Integer, ByVal codempresa As Integer, _
                             ByVal tipocheque As Integer, ByVal fechavencimiento As String, _
                             ByVal debitado As Integer, ByVal detordenpago As DataTable, _
                             ByVal codmoneda As String, ByVal codsucursal As Long, ByVal impchq As Long) As Boolean

        Dim cod As Long
        Dim i As Integer
        Dim CodAfectada As Long
        Dim accesoBD As New BD.ABD     'CREAR INSTANCIA A ABD
        Dim imp As String, imppago As String
        Dim scoord As SqlCommand
        Dim Cheque As SqlDataReader
        cnn = New SqlConnection
        cnn = accesoBD.Abrir             'CONEXION A LA BASE    
        scoord = CType(cnn.CreateCommand, SqlCommand)
        cod = sentfuncion.Maximo("codDebito", "Debitos") + 1  'OBTIENE EL PRIMER CODIGO DE LA TABLA
        b = DateTime.Parse(Now, formato)
        strFecha = b 'FORMATO DE FECHA INVERTIDA

        myTrans = cnn.BeginTransaction(IsolationLevel.ReadCommitted, "DebitosInsertar")
        scoord.Connection = cnn
        scoord.Transaction = myTrans

        Try
            sql = ""
            If impchq = 1 Then
                sql = "DECLARE @NUMERO numeric(9) set @NUMERO = (SELECT isnull(D.ULTIMONUMERO+1,1) AS ULTIMO" _
                       + " FROM CHEQUERA D WHERE D.codempresa = " & codempresa & " And D.NUMCUENTA = @NUMCUENTA" _
                       + " AND D.CODTIPOCHEQUE = " & tipocheque & " AND D.CODBANCO = " & Codbanco & ")" _
                       + " INSERT INTO DEBITOS (CODDEBITO, NUMCUENTA, CODBANCO, CODTIPODEBITO, NUMBOLETA, FECHA, IMPORTE, NUMCEDULA," _
                       + " NOMBRE, APELLIDO, AUTORIZADO, CIAUTORIZADO,  NOMBREBENE, COTIZACION1, COTIZACION2, CODUSUARIO, CODEMPRESA, FECGRA," _
                       + " CODTIPOCHEQUE, FECHAVENCIMIENTO, DEBITADO, ANULADO) " _
                       + " VALUES ( " & cod & " , @NUMCUENTA, " & Codbanco & " , " & CodtipoDebito & " , " & numboleta & ", " _
                       + "@FECHA, @IMPORTE, @NUMCEDULA, @NOMBRE, @APELLIDO, @AUTORIZADO, " _
                       + "@CIAUTORIZADO, @NOMBREBENE,  @COTIZACION1, @COTIZACION2, " & codusuario & ", " & codempresa & ", GETDATE (), " & tipocheque & "" _
                       + ",   @FECHAVENCIMIENTO, " & debitado & ", 0)" _
                       + "UPDATE CHEQUERA SET ULTIMONUMERO =  @numero WHERE CODTIPOCHEQUE = " & tipocheque & " AND CODEMPRESA = " & codempresa _
                       & " AND NUMCUENTA = @NUMCUENTA AND CODBANCO = " & Codbanco & ""
            Else
                sql = "DECLARE @NUMERO numeric(9) set @NUMERO = (SELECT isnull(D.ULTIMONUMERO+1,1) AS ULTIMO" _
                       + " FROM CHEQUERA D WHERE D.codempresa = " & codempresa & " And D.NUMCUENTA = @NUMCUENTA" _
                       + " AND D.CODTIPOCHEQUE = " & tipocheque & " AND D.CODBANCO = " & Codbanco & ")" _
                       + " INSERT INTO DEBITOS (CODDEBITO, NUMCUENTA, CODBANCO, CODTIPODEBITO, NUMBOLETA, FECHA, IMPORTE, NUMCEDULA," _
                       + " NOMBRE, APELLIDO, AUTORIZADO, CIAUTORIZADO,  NOMBREBENE, COTIZACION1, COTIZACION2, CODUSUARIO, CODEMPRESA, FECGRA," _
                       + " CODTIPOCHEQUE, FECHAVENCIMIENTO, DEBITADO, ANULADO) " _
                       + " VALUES ( " & cod & " , @NUMCUENTA, " & Codbanco & " , " & CodtipoDebito & " , " & numboleta & ", " _
                       + "@FECHA, @IMPORTE, @NUMCEDULA, @NOMBRE, @APELLIDO, @AUTORIZADO, " _
                       + "@CIAUTORIZADO, @NOMBREBENE,  @COTIZACION1, @COTIZACION2, " & codusuario & ", " & codempresa & ", GETDATE (), " & tipocheque & "" _
                       + ",  @FECHAVENCIMIENTO, " & debitado & ", 0)"
            End If

            scoord.CommandText = sql
            scoord.Parameters.Add(New SqlParameter("@NUMCUENTA", "" & numcuenta))
            scoord.Parameters.Add(New SqlParameter("@FECHA", "" & FECHA))
            scoord.Parameters.Add(New SqlParameter("@NUMCEDULA", "" & numcedula))
            scoord.Parameters.Add(New SqlParameter("@NOMBRE", "" & nombre))
            scoord.Parameters.Add(New SqlParameter("@APELLIDO", "" & apellido))
            scoord.Parameters.Add(New SqlParameter("@AUTORIZADO", "" & autorizado))
            scoord.Parameters.Add(New SqlParameter("@CIAUTORIZADO", "" & CIAutorizado))
            scoord.Parameters.Add(New SqlParameter("@NOMBREBENE", "" & nombrebene))
            scoord.Parameters.Add(New SqlParameter("@FECHAVENCIMIENTO", "" & fechavencimiento))
            scoord.Parameters.Add(New SqlParameter("@IMPORTE", "" & Importe))
            scoord.Parameters.Add(New SqlParameter("@COTIZACION1", "" & cotizacion1))
            scoord.Parameters.Add(New SqlParameter("@COTIZACION2", "" & cotizacion2))
            scoord.ExecuteNonQuery()
            scoord.Parameters.Clear()

            'INSERT EN DETALLE DE ORDENPAGO-COMPRAS 


            For i = 0 To detordenpago.Rows.Count - 1
                imp = detordenpago.Rows(i).Item("IMPORTE")
                imp = imp.Replace(".", "")
                imp = imp.Replace(",", ".")

                imppago = detordenpago.Rows(i).Item("IMPORTEPAGO")
                imppago = imppago.Replace(".", "")
                imppago = imppago.Replace(",", ".")

                sql = ""
                'Obteniemos el codigo secuencial para la tabla afectada
                sql = "SELECT MAX(CODAFECTADA)AS MAXAFECTADA FROM ORDENPAGOCHEQUE"
                scoord.CommandText = sql
                dr = scoord.ExecuteReader

                Try
                    dr.Read()
                    CodAfectada = dr("MAXAFECTADA") + 1
                Catch
                Finally
                    dr.Close()
                    If CodAfectada = 0 Then
                        CodAfectada = 1
                    End If
                End Try

                sql = ""
                sql = "INSERT INTO " & _
                          "ORDENPAGOCHEQUE(CODAFECTADA, " & _
                                            "CODDEBITO, " & _
                                            "NROORDEN, " & _
                                            "CODEMPRESA, " & _
                                            "CODMONEDA, " & _
                                            "COTIZACION1, " & _
                                            "COTIZACION2, " & _
                                            "IMPORTE, " & _
                                            "IMPORTEPAGO" & _
                                            ") " & _
                                   "VALUES (" & CodAfectada & ", " _
                                            & cod & ", " _
                                            & "@NROORDEN, " & codempresa & ", " _
                                            & "@CODMONEDA, @COTIZACION1, @COTIZACION2, @IMPORTE, @IMPORTEPAGO)"


                scoord.CommandText = sql
                scoord.Parameters.Add(New SqlParameter("@NROORDEN", detordenpago.Rows(i).Item("nrorden")))
                scoord.Parameters.Add(New SqlParameter("@CODMONEDA", "" & codmoneda))
                scoord.Parameters.Add(New SqlParameter("@COTIZACION1", "" & cotizacion1))
                scoord.Parameters.Add(New SqlParameter("@COTIZACION2", "" & cotizacion2))
                scoord.Parameters.Add(New SqlParameter("@IMPORTE", "" & imp))
                scoord.Parameters.Add(New SqlParameter("@IMPORTEPAGO", "" & imppago))
                scoord.ExecuteNonQuery()
                scoord.Parameters.Clear()

            Next

            auditoria.InsertarMovimiento("Carga de Cheques", sentfuncion.Descripcion_Tabla("DESSUCURSAL", "SUCURSAL", "CODSUCURSAL", codsucursal, codempresa), _
                                       "Tipo Débito = " & sentfuncion.Descripcion_Tabla("DESTIPODEBITO", "TIPODEBITO", "CODTIPODEBITO", CodtipoDebito, codempresa) & " " & _
                                       "Beneficiario = " & nombrebene & " " & "Tipo de Cheque = " & sentfuncion.Descripcion_Tabla("DESTIPOCHEQUE", "TIPOCHEQUE", "CODTIPOCHEQUE", tipocheque, codempresa), _
                                       "" & numboleta & " " & "Cuenta = " & numcuenta & " " & "Banco = " & sentfuncion.Descripcion_Tabla("DESBANCO", "BANCO", "CODBANCO", Codbanco, codempresa) & " " & _
                                       "Fecha Vencimiento = " & fechavencimiento, _
                                       sentfuncion.Descripcion_Tabla("DESMONEDA", "MONEDA", "CODMONEDA", codmoneda, codempresa), cotizacion1, cotizacion2, FECHA, FECHA, "", Importe, detordenpago.Rows.Count, 1, 0, 0, codusuario, codempresa, scoord)

            myTrans.Commit()
            Return True

        Catch ex As Exception
            MsgBox(ex.ToString)
            Try
                myTrans.Rollback("DebitosInsertar")
            Catch exp1 As SqlException
                If Not myTrans.Connection Is Nothing Then
                    Return False

                End If
            End Try
            Return False
        Finally
            accesoBD.Cerrar(cnn)
        End Try

    End Function

    Public Function Eliminar(ByVal valor_de_la_clave_primaria As Long, ByVal tipocheque As String, ByVal cotizacion1 As String, ByVal cotizacion2 As String, ByVal importe As String, ByVal codsucursal As Long, _
                             ByVal numboleta As String, ByVal codtipodebito As Long, ByVal nombrebene As String, ByVal codmoneda As Long, ByVal fecha As String, _
                             ByVal fechavencimiento As String, ByVal detordenpago As DataTable, ByVal numcuenta As String, ByVal codbanco As Long, ByVal codusuario As Long, ByVal CODEMPRESA As Integer) As Boolean

        Dim accesoBD As New BD.ABD
        Dim cursorr As SqlCommand
        cnn = New SqlConnection
        cnn = accesoBD.Abrir
        cursorr = CType(cnn.CreateCommand, SqlCommand)

        b = DateTime.Parse(Now, formato)
        strFecha = b 'FORMATO DE FECHA INVERTIDA

        myTrans = cnn.BeginTransaction(IsolationLevel.ReadCommitted, "DebitosEliminar")

        cursorr.Connection = cnn
        cursorr.Transaction = myTrans
        Try
            sql = ""
            sql = "DELETE FROM OrdenPagoCheque WHERE codDebito = " & valor_de_la_clave_primaria & ""
            cursorr.CommandText = sql
            cursorr.ExecuteNonQuery()

            sql = ""
            sql = "DELETE FROM Debitos WHERE codDebito = " & valor_de_la_clave_primaria & " AND CODEMPRESA = " & CODEMPRESA & ""
            cursorr.CommandText = sql
            cursorr.ExecuteNonQuery()

            auditoria.InsertarMovimiento("Carga de Cheques", sentfuncion.Descripcion_Tabla("DESSUCURSAL", "SUCURSAL", "CODSUCURSAL", codsucursal, CODEMPRESA), _
                                       "Tipo Débito = " & sentfuncion.Descripcion_Tabla("DESTIPODEBITO", "TIPODEBITO", "CODTIPODEBITO", codtipodebito, CODEMPRESA) & " " & _
                                       "Beneficiario = " & nombrebene & " " & "Tipo de Cheque = " & sentfuncion.Descripcion_Tabla("DESTIPOCHEQUE", "TIPOCHEQUE", "CODTIPOCHEQUE", tipocheque, CODEMPRESA), _
                                       "" & numboleta & " " & "Cuenta = " & numcuenta & " " & "Banco = " & sentfuncion.Descripcion_Tabla("DESBANCO", "BANCO", "CODBANCO", codbanco, CODEMPRESA) & " " & _
                                       "Fecha Vencimiento = " & fechavencimiento, _
                                       sentfuncion.Descripcion_Tabla("DESMONEDA", "MONEDA", "CODMONEDA", codmoneda, CODEMPRESA), cotizacion1, cotizacion2, fecha, fecha, "", importe, detordenpago.Rows.Count, 0, 0, 1, codusuario, CODEMPRESA, cursorr)

            myTrans.Commit()        'EJECUTA TODA LA INSTRUCCION

            Return True

        Catch ex As Exception
            Try
                myTrans.Rollback("DebitosEliminar")
            Catch exp1 As SqlException
                If Not myTrans.Connection Is Nothing Then
                    Return False

                End If
            End Try
            Return False
        Finally
            accesoBD.Cerrar(cnn)
        End Try
    End Function

    Public Function Modificar(ByVal Codbanco As Long, ByVal Coddebito As Long, ByVal numcuenta As String, ByVal numBoleta As String, ByVal CodTipoDebito As Long, _
                              ByVal fecha As String, ByVal importe As String, ByVal numcedula As String, ByVal nombre As String, _
                              ByVal apellido As String, ByVal autorizado As String, ByVal ciautorizado As String, ByVal nombrebene As String, ByVal cotizacion1 As String, _
                              ByVal cotizacion2 As String, ByVal codusuario As Long, ByVal codempresa As Long, _
                              ByVal tipocheque As Long, ByVal fechavencimiento As String, ByVal debitado As Integer, ByVal codmoneda As Long, ByVal codsucursal As Long, _
                              ByVal detordenpago As DataTable, ByVal UtilizadoEnRecibo As Long) As Boolean

        Dim accesoBD As New BD.ABD
        Dim Cursor As SqlCommand
        Dim i As Integer
        Dim cod As Long
        Dim imp As String, imppago As String
        Dim CodAfectada As Long

        cnn = New SqlConnection
        cnn = accesoBD.Abrir
        Cursor = CType(cnn.CreateCommand, SqlCommand)

        b = DateTime.Parse(Now, formato)
        strFecha = b 'FORMATO DE FECHA INVERTIDA

        myTrans = cnn.BeginTransaction(IsolationLevel.ReadCommitted, "DebitosModificar")
        Cursor.Connection = cnn
        Cursor.Transaction = myTrans

        Try
            If UtilizadoEnRecibo = 0 Then
                sql = ""
                sql = " UPDATE DEBITOS SET " & _
                      " CODBANCO = " & Codbanco & "," & _
                      " CODUSUARIO = " & codusuario & "," & _
                      " CODEMPRESA= " & codempresa & "," & _
                      " NUMCUENTA = @NUMCUENTA," & _
                      " NUMBOLETA = @NUMBOLETA ," & _
                      " CODTIPODEBITO = " & CodTipoDebito & "," & _
                      " FECHA = @FECHA," & _
                      " IMPORTE = @IMPORTE," & _
                      " NUMCEDULA = @NUMCEDULA," & _
                      " NOMBRE = @NOMBRE," & _
                      " APELLIDO = @APELLIDO," & _
                      " AUTORIZADO = @AUTORIZADO," & _
                      " CIAUTORIZADO = @CIAUTORIZADO," & _
                      " NOMBREBENE = @NOMBREBENE," & _
                      " COTIZACION1 = @COTIZACION1," & _
                      " COTIZACION2 = @COTIZACION2," & _
                      " FECGRA = GETDATE ()," & _
                      " CODTIPOCHEQUE= " & tipocheque & "," & _
                      " FECHAVENCIMIENTO= @FECHAVENCIMIENTO," & _
                      " DEBITADO = " & debitado & " " & _
                      "" & " WHERE CODDEBITO = " & Coddebito & " AND CODEMPRESA = " & codempresa & " "
                Cursor.CommandText = sql
                Cursor.Parameters.Add(New SqlParameter("@NUMCUENTA", "" & numcuenta))
                Cursor.Parameters.Add(New SqlParameter("@FECHA", "" & fecha))
                Cursor.Parameters.Add(New SqlParameter("@NUMCEDULA", "" & numcedula))
                Cursor.Parameters.Add(New SqlParameter("@NOMBRE", "" & nombre))
                Cursor.Parameters.Add(New SqlParameter("@APELLIDO", "" & apellido))
                Cursor.Parameters.Add(New SqlParameter("@AUTORIZADO", "" & autorizado))
                Cursor.Parameters.Add(New SqlParameter("@CIAUTORIZADO", "" & ciautorizado))
                Cursor.Parameters.Add(New SqlParameter("@NOMBREBENE", "" & nombrebene))
                Cursor.Parameters.Add(New SqlParameter("@FECHAVENCIMIENTO", "" & fechavencimiento))
                Cursor.Parameters.Add(New SqlParameter("@NUMBOLETA", "" & numBoleta))
                Cursor.Parameters.Add(New SqlParameter("@IMPORTE", "" & importe))
                Cursor.Parameters.Add(New SqlParameter("@COTIZACION1", "" & cotizacion1))
                Cursor.Parameters.Add(New SqlParameter("@COTIZACION2", "" & cotizacion2))
                Cursor.ExecuteNonQuery()
                Cursor.Parameters.Clear()

                sql = ""
                sql = "DELETE FROM ORDENPAGOCHEQUE WHERE CODDEBITO = " & Coddebito & ""
                Cursor.CommandText = sql
                Cursor.ExecuteNonQuery()

                'PARA LA TABLA ORDENPAGOCHEQUE
                For i = 0 To detordenpago.Rows.Count - 1
                    sql = ""
                    imp = detordenpago.Rows(i).Item("IMPORTE")
                    imp = imp.Replace(".", "")
                    imp = imp.Replace(",", ".")

                    imppago = detordenpago.Rows(i).Item("IMPORTEPAGO")
                    imppago = imppago.Replace(".", "")
                    imppago = imppago.Replace(",", ".")

                    'Obteniemos el codigo secuencial para la tabla afectada
                    Dim consulta As String = ""
                    consulta = "SELECT MAX(CODAFECTADA)AS MAXAFECTADA FROM ORDENPAGOCHEQUE"
                    Cursor.CommandText = consulta
                    dr = Cursor.ExecuteReader
                    Try
                        dr.Read()
                        CodAfectada = dr("MAXAFECTADA") + 1
                    Catch
                    Finally
                        dr.Close()
                        If CodAfectada = 0 Then
                            CodAfectada = 1
                        End If
                    End Try

                    sql = "INSERT INTO " & _
                              "ORDENPAGOCHEQUE(CODAFECTADA, " & _
                                                "CODDEBITO, " & _
                                                "NROORDEN, " & _
                                                "CODEMPRESA, " & _
                                                "CODMONEDA, " & _
                                                "COTIZACION1, " & _
                                                "COTIZACION2, " & _
                                                "IMPORTE, " & _
                                                "IMPORTEPAGO" & _
                                                ") " & _
                                       "VALUES (" & CodAfectada & ", " _
                                                & Coddebito & ", " _
                                                & "@NROORDEN, " & codempresa & ", " _
                                                & codmoneda & ", @COTIZACION1, @COTIZACION2, @IMPORTE, @IMPORTEPAGO)"

                    Cursor.CommandText = sql
                    Cursor.Parameters.Add(New SqlParameter("@NROORDEN", detordenpago.Rows(i).Item("nrorden")))
                    Cursor.Parameters.Add(New SqlParameter("@COTIZACION1", "" & cotizacion1))
                    Cursor.Parameters.Add(New SqlParameter("@COTIZACION2", "" & cotizacion2))
                    Cursor.Parameters.Add(New SqlParameter("@IMPORTE", "" & imp))
                    Cursor.Parameters.Add(New SqlParameter("@IMPORTEPAGO", "" & imppago))
                    Cursor.ExecuteNonQuery()
                    Cursor.Parameters.Clear()
                Next
            Else
                sql = ""
                sql = " UPDATE DEBITOS SET " & _
                                    " CODTIPODEBITO = " & CodTipoDebito & "," & _
                                    " FECGRA = GETDATE () " & _
                                    " WHERE CODDEBITO = " & Coddebito & " AND CODEMPRESA = " & codempresa & " "
                Cursor.CommandText = sql
                Cursor.ExecuteNonQuery()
            End If
            auditoria.InsertarMovimiento("Carga de Cheques", sentfuncion.Descripcion_Tabla("DESSUCURSAL", "SUCURSAL", "CODSUCURSAL", codsucursal, codempresa), _
                                      "Tipo Débito = " & sentfuncion.Descripcion_Tabla("DESTIPODEBITO", "TIPODEBITO", "CODTIPODEBITO", CodTipoDebito, codempresa) & " " & _
                                      "Beneficiario = " & nombrebene & " " & "Tipo de Cheque = " & sentfuncion.Descripcion_Tabla("DESTIPOCHEQUE", "TIPOCHEQUE", "CODTIPOCHEQUE", tipocheque, codempresa), _
                                      "" & numBoleta & " " & "Cuenta = " & numcuenta & " " & "Banco = " & sentfuncion.Descripcion_Tabla("DESBANCO", "BANCO", "CODBANCO", Codbanco, codempresa) & " " & _
                                      "Fecha Vencimiento = " & fechavencimiento, _
                                      sentfuncion.Descripcion_Tabla("DESMONEDA", "MONEDA", "CODMONEDA", codmoneda, codempresa), cotizacion1, cotizacion2, fecha, fecha, "", importe, detordenpago.Rows.Count, 0, 1, 0, codusuario, codempresa, Cursor)

            myTrans.Commit()        'EJECUTA TODA LA INSTRUCCION
            Return True

        Catch ex As Exception
            MsgBox(ex.ToString)
            Try
                myTrans.Rollback("DebitosModificar")
            Catch exp1 As SqlException
                If Not myTrans.Connection Is Nothing Then
                    Return False

                End If
            End Try
            Return False
        Finally
            accesoBD.Cerrar(cnn)
        End Try
    End Function

    Public Function DsRecorrerCodigo(ByVal cod_empresa As Long) As DataSet
        Dim accesoBD As New BD.ABD    'CREAR INSTANCIA A ABD
        cnn = New SqlConnection
        cnn = accesoBD.Abrir                  'CONEXION A LA BASE    
        da = New SqlDataAdapter()

        Try
            sql = "SELECT RTRIM(D.CODDEBITO) As CODDEBITO, D.CODBANCO, " _
                  + "RTRIM(B.NUMBANCO) AS NUMBANCO " _
                  + "FROM Debitos D, BANCO B WHERE D.CODEMPRESA = " & cod_empresa & " AND D.CODBANCO=B.CODBANCO"

            da = New SqlDataAdapter(sql, cnn)
            ds = New DataSet
            da.Fill(ds)
        Catch ex As Exception
            MsgBox(ex.ToString)
        Finally
            accesoBD.Cerrar(cnn)  ' CERRAR CONEXION
        End Try
        Return ds

    End Function

    Public Function DsRecorrerDescripcion(ByVal codigo_de_busqueda As String, ByVal codigo_empresa As Long) As DataSet
        Dim accesoBD As New BD.ABD
        cnn = New SqlConnection
        cnn = accesoBD.Abrir
        da = New SqlDataAdapter
        sql = ""
        sql = "SELECT RTRIM(D.CODBANCO) AS CODBANCO, RTRIM(B.NUMBANCO)AS NUMBANCO,  " _
                 + "RTRIM(D.NUMCUENTA) AS NUMCUENTA, RTRIM(CB.DESCRIPCION)AS DESCRIPCION,  RTRIM(D.CODTIPODEBITO) AS CODTIPODEBITO, " _
                 + " RTRIM(TD.DESTIPODEBITO) AS DESTIPODEBITO, " _
                 + "RTRIM(TD.NUMTIPODEBITO) AS NUMTIPODEBITO,  RTRIM(D.NUMBOLETA) AS NUMBOLETA,  " _
                 + "CONVERT(VARCHAR(10),D.FECHA,103) AS FECHA, (D.IMPORTE) AS IMPORTE, " _
                 + " RTRIM(D.NUMCEDULA) AS NUMCEDULA, RTRIM(D.NOMBRE) AS NOMBRE, " _
                 + "ISNULL(CONVERT(VARCHAR(10),  D.FECHAVENCIMIENTO,103),'') AS FECHAVENCIMIENTO, " _
                 + " RTRIM(D.APELLIDO) AS APELLIDO, RTRIM(D.AUTORIZADO) AS AUTORIZADO, " _
                 + " RTRIM(D.CIAUTORIZADO)AS CIAUTORIZADO, " _
                 + "RTRIM(D.NOMBREBENE) AS NOMBREBENE,  RTRIM(B.CODBANCO) AS CODBANCO, " _
                 + "RTRIM(B.DESBANCO) AS DESBANCO, (D.COTIZACION1) AS COTIZACION1, (D.COTIZACION2) AS COTIZACION2, " _
                 + " RTRIM(M.CODMONEDA) AS CODMONEDA, RTRIM(M.DESMONEDA) AS DESMONEDA, " _
                 + " D.CODTIPOCHEQUE AS CODTIPOCHEQUE, RTRIM(DT.DESTIPOCHEQUE) AS DESTIPOCHEQUE, " _
                 + " RTRIM(DT.NUMTIPOCHEQUE) AS NUMTIPOCHEQUE, ISNULL(TD.IMPRIMECHEQUE,0) AS IMPRIMECHEQUE,  " _
                 + " ISNULL(CONVERT(VARCHAR(10),D.FECHACONCILIACION,103),'') AS FECHACONCILIACION, " _
                 + " ISNULL(D.ANULADO,0) AS ANULADO " _
                 + " FROM TIPOCHEQUE DT,  DEBITOS D, TIPODEBITO TD, CUENTABANCARIA CB, BANCO B, MONEDA M " _
                 + "  WHERE CODDEBITO = @CODDEBITO AND D.CODEMPRESA = " & codigo_empresa & "" _
                 + "  AND D.CODTIPOCHEQUE = DT.CODTIPOCHEQUE AND D.CODTIPODEBITO = TD.CODTIPODEBITO AND D.NUMCUENTA = CB.NUMCUENTA  " _
                 + " AND B.CODBANCO = CB.CODBANCO AND M.CODMONEDA = CB.CODMONEDA "

        Try
            da = New SqlDataAdapter(sql, cnn)
            da.SelectCommand.Parameters.Add(New SqlParameter("@CODDEBITO", "" & codigo_de_busqueda))
            ds = New DataSet
            da.Fill(ds)
        Finally
            accesoBD.Cerrar(cnn)
        End Try
        Return ds
    End Function
    'NO SACAR
    Public Function SaldoOrdenPagoCheque(ByVal Nro_Orden As Long, ByVal codDebito As Long, ByVal empCodigo As Long) As String
        Dim accesoBD As BD.ABD
        accesoBD = New BD.ABD
        cnn = New SqlConnection
        cnn = accesoBD.Abrir
        Dim saldododeb As String

        sql = ""
        sql = " SELECT CASE WHEN SUM(C.IMPORTEPAGO) IS NULL " & _
              " THEN SUM(C.IMPORTE) " & _
              " ELSE ISNULL(SUM(C.IMPORTEPAGO),0) END AS CRED " & _
              " FROM ORDENPAGOCHEQUE C, DEBITOS D, ORDENPAGO OP " & _
              " WHERE C.CODDEBITO = D.CODDEBITO " & _
              " AND C.NROORDEN = OP.NROORDEN " & _
              " AND C.NROORDEN = " & Nro_Orden & "  " & _
              " AND C.CODEMPRESA = " & empCodigo & " " & _
              " AND C.CODDEBITO <> " & codDebito & " " & _
              " AND (SELECT COUNT(CE.NUMEROCHEQUE) " & _
              " FROM CHEQUEEMITIDO  CE " & _
              " WHERE CE.NUMEROCHEQUE = D.NUMBOLETA ) = 0 " & _
              " GROUP BY C.NROORDEN "
        cmd = New SqlCommand(sql, cnn)
        dr = cmd.ExecuteReader
        Try
            If dr.HasRows Then
                While dr.Read
                    saldododeb = dr("CRED")
                    Exit While
                End While

            Else
                saldododeb = "0"
            End If
        Catch ex As Exception
            MsgBox(ex.ToString)
        Finally
            dr.Close()  ' CERRAR EL DATAREADER
            accesoBD.Cerrar(cnn)  ' CERRAR CONEXION
        End Try

        Return saldododeb

    End Function


    'NO SACAR
    Public Function SaldoPagoRetenFactura(ByVal Codcompra As Long, ByVal empCodigo As Long) As String
        Dim accesoBD As BD.ABD
        accesoBD = New BD.ABD
        cnn = New SqlConnection
        cnn = accesoBD.Abrir
        Dim saldododeb As String

        'Se cambio el calculo de saldo de pago sobre el saldo de la ordenpago_compra que esta 
        'en la tabla ordenpago a esta hecha la forma de hacer la cuenta porque habia una
        'inconsistencia en una ordenpago. El resto del sistema puede necesitar modificaciones 
        'debido a esto
        sql = ""
        sql = "SELECT ISNULL(SUM(P.IMPMONEDACOMPRA),0) AS CRED FROM PAGORETENFACTURA P WHERE P.CODCOMPRA = " & Codcompra & _
              " GROUP BY P.CODCOMPRA"
        cmd = New SqlCommand(sql, cnn)
        dr = cmd.ExecuteReader
        Try
            If dr.HasRows Then
                While dr.Read
                    saldododeb = dr("CRED")
                    Exit While
                End While

            Else
                saldododeb = "0"
            End If
        Catch ex As Exception
            MsgBox(ex.ToString)
        Finally
            dr.Close()  ' CERRAR EL DATAREADER
            accesoBD.Cerrar(cnn)  ' CERRAR CONEXION
        End Try

        Return saldododeb

    End Function

    Public Function drDetalle(ByVal Codigo_Busqueda As Long) As SqlDataReader

        Dim accesoBD As New BD.ABD
        Dim cursor As SqlCommand
        accesoBD = New BD.ABD
        cnn = accesoBD.Abrir

        sql = ""
        sql = "SELECT OP.NROORDEN, OP.IMPORTE, O.NROORDEN, O.CODPROVEEDOR, P.NUMPROVEEDOR, RTRIM(P.APELLIDO)+', '+ RTRIM(P.NOMBRE) AS DESPRO " & _
              " FROM ORDENPAGOCHEQUE OP, ORDENPAGO O, PROVEEDOR P" & _
              " WHERE OP.NROORDEN = O.NROORDEN" & _
              " AND OP.CODEMPRESA = O.CODEMPRESA" & _
              " AND O.CODPROVEEDOR = P.CODPROVEEDOR" & _
              " AND OP.CODDEBITO = " & Codigo_Busqueda & " "

        Try
            cmd = New SqlCommand(sql, cnn)
            dr = cmd.ExecuteReader(CommandBehavior.CloseConnection)
            Return dr
        Finally
        End Try
    End Function

    Public Function DsDetalle(ByVal Codigo_Busqueda As Long) As DataTable

        detordenpago.Rows.Clear()
        Dim accesoBD As New BD.ABD
        Dim cursor As SqlCommand
        cnn = accesoBD.Abrir

        sql = ""
        sql = "SELECT P.NUMPROVEEDOR AS NUMPROVEEDOR, O.CODPROVEEDOR AS CODPROVEEDOR, RTRIM(P.APELLIDO)+', '+ RTRIM(P.NOMBRE) AS DESPROVEEDOR, " & _
              " OP.NROORDEN AS NROORDEN, " & _
              " ISNULL((SELECT NUMMONEDA FROM MONEDA WHERE CODMONEDA = O.CODMONEDA),'') AS NUMMONEDA, " & _
              " ISNULL(OP.IMPORTEPAGO,0) AS IMPORTEPAGO, " & _
              " OP.IMPORTE AS IMPORTE" & _
              " FROM ORDENPAGOCHEQUE OP, ORDENPAGO O, PROVEEDOR P" & _
              " WHERE OP.NROORDEN = O.NROORDEN" & _
              " AND OP.CODEMPRESA = O.CODEMPRESA" & _
              " AND O.CODPROVEEDOR = P.CODPROVEEDOR" & _
              " AND OP.CODDEBITO = " & Codigo_Busqueda & " "

        Try
            cmd = New SqlCommand(sql, cnn)      'EJECUTA LA SENTENCIA
            da = New SqlDataAdapter(cmd)
            da.Fill(detordenpago)
        Catch ex As Exception
            MsgBox(ex.ToString)
        Finally
            accesoBD.Cerrar(cnn)  ' CERRAR CONEXION
        End Try

        Return detordenpago
    End Function

    Public Function DsConciliar(ByVal condicion As String, ByVal codempresa As Long) As DataTable

        dtCodigo = New DataTable
        dtCodigo.Rows.Clear()
        Dim accesoBD As New BD.ABD
        Dim cursor As SqlCommand
        cnn = accesoBD.Abrir

        sql = ""
        sql = " SELECT EXP.CODEXPEDICION AS CODEXPEDICION,ISNULL(EXP.CONTROLADO,0) AS CONTROLADO," & _
              " RTRIM(ISNULL(EXP.NROTICKET,'')) AS NROTICKET, " & _
              " ISNULL(EXP.TOTALEXENTA,0) AS TOTALEXENTA,ISNULL(EXP.TOTALGRAVADA,0) AS TOTALGRAVADA,ISNULL(EXP.TOTALIVA,0) AS TOTALIVA, " & _
              " ISNULL(EXP.TOTALDESCUENTO,0) AS TOTALDESCUENTO, " & _
              " CONVERT(VARCHAR(10), EXP.FECHAEXPEDICION,103) AS FECHAEXPEDICION,ISNULL(CONVERT(VARCHAR(10), EXP.FECHACONTROL,103),'') AS FECHACONTROL," & _
              "RTRIM(EXP.NUMEXPEDICION) AS NUMEXPEDICION,  RTRIM(ISNULL(M.APELLIDO,'')) + '' + RTRIM(ISNULL(M.NOMBRE,'')) AS CLIENTE, " & _
              " RTRIM(LTRIM(ISNULL(P.DESPRODUCTO,''))) AS PRODUCTO,E.CANTIDAD AS CANTIDAD , ROUND(E.CANTIDAD*E.PRECIOVENTABRUTO,0) AS IMPORTELINEA" & _
              " FROM EXPEDICION EXP " & _
              " INNER JOIN CLIENTES M ON M.CODCLIENTE = EXP.CODCLIENTE " & _
              " INNER JOIN EXPEDICIONDETALLE E ON E.CODEXPEDICION = EXP.CODEXPEDICION " & _
              " INNER JOIN PRODUCTOS P ON E.CODPRODUCTO = P.CODPRODUCTO " & _
              " WHERE EXP.CODEMPRESA = " & codempresa & condicion & _
              " ORDER BY CLIENTE, NROTICKET"

        Try
            cmd = New SqlCommand(sql, cnn)      'EJECUTA LA SENTENCIA
            da = New SqlDataAdapter(cmd)
            da.Fill(dtCodigo)
        Catch ex As Exception
            MsgBox(ex.ToString)
        Finally
            accesoBD.Cerrar(cnn)  ' CERRAR CONEXION
        End Try

        Return dtCodigo

    End Function

    Public Function Conciliar(ByVal fecha As String, ByVal detalle As DataTable, ByVal banco As String, ByVal cuenta As String, _
                              ByVal hastafecha As String, ByVal codUsuario As Long, ByVal codEmpresa As Long) As Boolean

        Dim accesoBD As New BD.ABD
        Dim nroreg As Integer

        cnn = accesoBD.Abrir
        myTrans = cnn.BeginTransaction(IsolationLevel.ReadCommitted, "ConciliarDebitos")

        cmd.Connection = cnn
        cmd.Transaction = myTrans
        Try
            sql = ""
            cmd.Parameters.Clear()
            For i = 0 To detalle.Rows.Count - 1
                If detalle.Rows(i).Item("CONTROLADO") = True Then
                    sql = sql & "UPDATE EXPEDICION " & _
                    " SET CONTROLADO = 1, FECHACONTROL = @FECHA " & _
                    " WHERE CODEXPEDICION = @CODEXP" & i & _
                    "  AND CODEMPRESA = " & codEmpresa & " "
                    cmd.Parameters.Add(New SqlParameter("@CODEXP" & i, detalle.Rows(i).Item("CODEXP")))
                    nroreg = nroreg + 1
                End If
            Next

            cmd.CommandText = sql
            cmd.Parameters.Add(New SqlParameter("@FECHA", "" & fecha))
            cmd.ExecuteNonQuery()
            cmd.Parameters.Clear()

            auditoria.InsertarMovimiento("Control de Vales", "", "Banco = " & banco & " Cuenta = " & cuenta, "", "", _
                                         "", "", "Hasta Fecha = " & hastafecha, "Fecha Conciliación = " & fecha, "", "", nroreg, 1, 0, 0, codUsuario, codEmpresa, cmd)
            myTrans.Commit()        'EJECUTA TODA LA INSTRUCCION
            Return True
        Catch ex As Exception
            MsgBox(ex.ToString)
            Try
                myTrans.Rollback("ConciliarDebitos")
            Catch
                If Not myTrans.Connection Is Nothing Then
                    Return False
                End If
            End Try
            Return False
        Finally
            accesoBD.Cerrar(cnn)
        End Try
    End Function

    Public Function DsDesconciliar(ByVal condicion As String, ByVal codempresa As Long) As DataTable

        dtCodigo = New DataTable
        dtCodigo.Rows.Clear()
        Dim accesoBD As New BD.ABD
        Dim cursor As SqlCommand
        cnn = accesoBD.Abrir

        sql = ""
        sql = " SELECT D.CODDEBITO AS CODDEBITO, RTRIM(B.DESBANCO) AS BANCO, " & _
              " RTRIM(D.NUMCUENTA) AS NUMCUENTA, CAST(D.FECHAVENCIMIENTO AS DATETIME) AS FECHAORDEN, " & _
              " RTRIM(TD.DESTIPODEBITO) AS TIPODEBITO, RTRIM(TC.DESTIPOCHEQUE) AS TIPOCHEQUE, " & _
              " D.NUMBOLETA AS NUMBOLETA, CONVERT(VARCHAR(10),D.FECHA,103) AS FECHA, D.IMPORTE AS IMPORTE, " & _
              " RTRIM(D.NOMBREBENE) AS NOMBREBENE, RTRIM(M.DESMONEDA) AS MONEDA, " & _
              " CONVERT(VARCHAR(10), FECHAVENCIMIENTO,103) AS VENCIMIENTO, " & _
              " CONVERT (VARCHAR(10), FECHACONCILIACION, 103) AS FECHACONCILIACION, 0 AS CONCILIADO " & _
              " FROM DEBITOS D " & _
              " INNER JOIN CUENTABANCARIA CB ON D.NUMCUENTA = CB.NUMCUENTA " & _
              " INNER JOIN TIPODEBITO TD ON D.CODTIPODEBITO = TD.CODTIPODEBITO " & _
              " INNER JOIN TIPOCHEQUE TC ON D.CODTIPOCHEQUE = TC.CODTIPOCHEQUE " & _
              " INNER JOIN BANCO B ON D.CODBANCO = B.CODBANCO " & _
              " INNER JOIN MONEDA M ON CB.CODMONEDA = M.CODMONEDA " & _
              " WHERE D.CODEMPRESA = " & codempresa & " AND FECHACONCILIACION IS NOT NULL  " & condicion & " ORDER BY FECHAORDEN"

        Try
            cmd = New SqlCommand(sql, cnn)      'EJECUTA LA SENTENCIA
            da = New SqlDataAdapter(cmd)
            da.Fill(dtCodigo)
        Catch ex As Exception
            MsgBox(ex.ToString)
        Finally
            accesoBD.Cerrar(cnn)  ' CERRAR CONEXION
        End Try

        Return dtCodigo
    End Function

    Public Function Desconciliar(ByVal detalle As DataTable, ByVal banco As String, ByVal cuenta As String, _
                                 ByVal hastafecha As String, ByVal codUsuario As Long, ByVal codEmpresa As Long) As Boolean
        Dim accesoBD As New BD.ABD
        Dim nroreg As Integer
        cnn = accesoBD.Abrir
        myTrans = cnn.BeginTransaction(IsolationLevel.ReadCommitted, "DesconciliarDebitos")

        cmd.Connection = cnn
        cmd.Transaction = myTrans
        Try
            sql = ""
            cmd.Parameters.Clear()
            For i = 0 To detalle.Rows.Count - 1
                If detalle.Rows(i).Item("CONCILIADO") = 1 Then
                    sql = sql & "UPDATE DEBITOS " & _
                    " SET FECHACONCILIACION = NULL " & _
                    " WHERE CODDEBITO = @CODDEBITO" & i & _
                    "  AND CODEMPRESA = " & codEmpresa & " "
                    cmd.Parameters.Add(New SqlParameter("@CODDEBITO" & i, detalle.Rows(i).Item("CODDEBITO")))
                    nroreg = nroreg + 1
                End If
            Next

            cmd.CommandText = sql
            cmd.ExecuteNonQuery()
            cmd.Parameters.Clear()
            auditoria.InsertarMovimiento("Desconciliación de Débitos", "", "Banco = " & banco & " Cuenta = " & cuenta, "", "", _
                             "", "", "Hasta Fecha = " & hastafecha, "", "", "", nroreg, 1, 0, 0, codUsuario, codEmpresa, cmd)
            myTrans.Commit()        'EJECUTA TODA LA INSTRUCCION
            Return True
        Catch ex As Exception
            MsgBox(ex.ToString)
            Try
                myTrans.Rollback("DesconciliarDebitos")
            Catch
                If Not myTrans.Connection Is Nothing Then
                    Return False
                End If
            End Try
            Return False
        Finally
            accesoBD.Cerrar(cnn)
        End Try
    End Function

    Public Function DsOrdenes(ByVal codProveedor As Long, ByVal codMoneda As Long, _
                              ByVal codEmpresa As Long, ByVal fecha As String) As DataTable
        detordenpago.Rows.Clear()
        Dim accesoBD As New BD.ABD
        Dim cursor As SqlCommand

        cnn = accesoBD.Abrir

        sql = ""
        sql = " SELECT MAX(OP.NROORDEN) AS NROORDEN, MAX(OP.CODMONEDA) AS CODMONEDA, MAX(C.CODCOMPRA) AS CODCOMPRA, " & _
                " ISNULL((SELECT SUM(SALDOCUOTA) FROM FACTURAPAGAR WHERE CODCOMPRA = MAX(C.CODCOMPRA) AND FECHAVCTO <= CAST(@FECHA AS DATETIME)),0) " & _
                " - ISNULL((SELECT SUM(IMPORTEPAGO) FROM ORDENPAGOCHEQUE WHERE NROORDEN = OP.NROORDEN),0) AS IMPORTE " & _
                " FROM ORDENPAGO OP " & _
                " INNER JOIN COMPRAS C ON OP.CODCOMPRA = C.CODCOMPRA " & _
                " WHERE OP.CODEMPRESA = " & codEmpresa & " AND OP.CODPROVEEDOR  = " & codProveedor & "  AND OP.CODMONEDA = " & codMoneda & "  " & _
                " GROUP BY OP.NROORDEN " & _
                " HAVING ISNULL((SELECT SUM(SALDOCUOTA) FROM FACTURAPAGAR WHERE CODCOMPRA = MAX(C.CODCOMPRA) AND FECHAVCTO <= CAST(@FECHA AS DATETIME)),0) " & _
                " - ISNULL((SELECT SUM(IMPORTEPAGO) FROM ORDENPAGOCHEQUE WHERE NROORDEN = OP.NROORDEN),0) > 0 " & _
                " UNION ALL " & _
                "SELECT MAX(OP.NROORDEN) AS NROORDEN, MAX(OP.CODMONEDA) AS CODMONEDA, 0 AS CODCOMPRA, " & _
                " MAX(OP.IMPORTE)  - ISNULL((SELECT SUM(IMPORTEPAGO) FROM ORDENPAGOCHEQUE WHERE NROORDEN = OP.NROORDEN),0) AS IMPORTE " & _
                " FROM ORDENPAGO OP " & _
                " WHERE OP.CODEMPRESA =  " & codEmpresa & "  AND OP.CODPROVEEDOR  = " & codProveedor & "  AND OP.CODMONEDA = " & codMoneda & "  " & _
                " AND OP.CODCOMPRA IS NULL " & _
                " GROUP BY OP.NROORDEN " & _
                " HAVING MAX(OP.IMPORTE)  - ISNULL((SELECT SUM(IMPORTEPAGO) FROM ORDENPAGOCHEQUE WHERE NROORDEN = OP.NROORDEN),0) > 0 "

        Try
            cmd = New SqlCommand(sql, cnn)      'EJECUTA LA SENTENCIA
            cmd.Parameters.Add(New SqlParameter("@FECHA", "" & fecha))
            da = New SqlDataAdapter(cmd)
            da.Fill(detordenpago)
        Catch ex As Exception
            MsgBox(ex.ToString)
        Finally
            accesoBD.Cerrar(cnn)  ' CERRAR CONEXION
        End Try

        Return detordenpago
    End Function

    Public Function Anular(ByVal codigo As Long, ByVal nroCheque As String, ByVal banco As String, ByVal cuenta As String, _
                           ByVal beneficiario As String, ByVal importe As String, ByVal vencimiento As String, ByVal moneda As String, _
                           ByVal cotizacion1 As String, ByVal cotizacion2 As String, ByVal codUsuario As Long, ByVal codEmpresa As Long) As Boolean

        Dim accesoBD As New BD.ABD

        cnn = accesoBD.Abrir
        myTrans = cnn.BeginTransaction(IsolationLevel.ReadCommitted, "AnularCheque")

        cmd.Connection = cnn
        cmd.Transaction = myTrans
        Try
            sql = ""
            sql = "DELETE FROM OrdenPagoCheque WHERE codDebito = " & codigo & ""
            cmd.CommandText = sql
            cmd.ExecuteNonQuery()


            sql = ""
            sql = "UPDATE DEBITOS " & _
                  " SET ANULADO = 1 " & _
                  " WHERE CODDEBITO = " & codigo & " " & _
                  " AND CODEMPRESA = " & codEmpresa & " "
            cmd.CommandText = sql
            cmd.ExecuteNonQuery()

            auditoria.InsertarMovimiento("Anular Cheque", "", "Banco = " & banco & " Cuenta = " & cuenta, _
                                         nroCheque, moneda, cotizacion1, cotizacion2, _
                                         "Vencimiento = " & vencimiento, Today.ToShortDateString, "", _
                                         importe, 0, 0, 1, 0, codUsuario, codEmpresa, cmd)
            myTrans.Commit()        'EJECUTA TODA LA INSTRUCCION
            Return True
        Catch ex As Exception
            MsgBox(ex.ToString)
            Try
                myTrans.Rollback("AnularCheque")
            Catch
                If Not myTrans.Connection Is Nothing Then
                    Return False
                End If
            End Try
            Return False
        Finally
            accesoBD.Cerrar(cnn)
        End Try

    End Function

End Class

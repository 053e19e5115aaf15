Imports System.Data.SqlClient
Imports System.Globalization
Imports BD

Partial Public Class Inventario_Cierre

    Public Function CierreInventarioParcialConAjuste_VITAL(ByVal codigo_usuario As Long, ByVal codigo_empresa As Long, ByVal codigo_sucursal As Integer, ByVal fecha As String, ByVal IpMaquina As String, ByVal CodComprobante As String, ByVal Mas As String, ByVal Menos As String, ByVal codmoneda As Long, ByVal cotizacion1 As String, ByVal cotizacion2 As String, ByVal DesdeFlia As String, ByVal HastaFlia As String, ByVal DesdeLinea As String, ByVal HastaLinea As String, ByVal DesdeTipo As String, ByVal HastaTipo As String) As Long

        cnn = New SqlConnection
        cnn = ser.Abrir
        Dim cnnTrans As SqlConnection = cnn
        'Variable para controlar la transacción
        Dim cmd As SqlCommand = cnn.CreateCommand
        Dim miTrans As SqlTransaction = Nothing
        Try
            miTrans = cnn.BeginTransaction(IsolationLevel.Snapshot, "CierreInventario")
        Catch
            ser.Cerrar(cnn)
            Throw
        End Try
        cmd.Connection = cnn
        cmd.Transaction = miTrans
        cmd.Parameters.AddWithValue("@FECHA", If(fecha, ""))
        cmd.Parameters.AddWithValue("@IPMAQUINA", If(IpMaquina, ""))
        cmd.Parameters.AddWithValue("@CODCOMPROBANTE", If(CodComprobante, ""))
        cmd.Parameters.AddWithValue("@MAS", If(Mas, ""))
        cmd.Parameters.AddWithValue("@MENOS", If(Menos, ""))
        cmd.Parameters.AddWithValue("@COTIZACION1", If(cotizacion1, ""))
        cmd.Parameters.AddWithValue("@COTIZACION2", If(cotizacion2, ""))
        Dim FechaCosto As Date = Now
        strFecha = FechaCosto

        Try
            'Los objetos necesarios para controlar la transaccion 
            ser1 = New ABD
            cnn1 = New SqlConnection
            cmd1 = New SqlCommand
            'Abiendo conexion
            cnn1 = ser1.Abrir
            cmd1.Connection = cnn1
            Dim NumAju2 As String, NumAju1 As String, CostoOP As String
            NumAju2 = ""
            NumAju1 = ""

            sql = ""
            Dim resultado As Integer
            Dim cant, cantactual As String, MandaVenc As String, FechaVcto As String, Lote As String
            Dim NumAjuste As Long, cantidadAcumulada As Decimal
            Dim reg21 As DataTable
            Dim n1, n2 As Integer, n3 As Long, Cant_Enc1_Fin As String, cant_enc As String
            sql = "SELECT MAX(ID.CODPRODUCTO) AS CODPRODUCTO, SUM(ID.CANTIDAD) AS CANTIDADENCONTRADA, ISNULL(MAX(PS.CANTIDAD), 0) AS STOCKACTUAL, CASE ISNULL(MAX(P.COSTOPP), 0) WHEN 0 THEN MAX(P.ULTIMOCOSTO) ELSE MAX(P.COSTOPP) END  AS COSTOPPALCIERRE, ISNULL(ID.LOTE,'')" _
            & " AS LOTE, CONVERT(VARCHAR(10),ID.FECHAVCTO,103) AS FECHAVCTO " _
            & "FROM INVENTARIO I INNER JOIN INVENTARIODETALLE ID ON I.CODINVENTARIO = ID.CODINVENTARIO INNER JOIN PRODUCTOS P ON ID.CODPRODUCTO = P.CODPRODUCTO LEFT OUTER JOIN " _
            & "PRODUCTOSUCURSAL PS ON P.CODPRODUCTO = PS.CODPRODUCTO  AND PS.CODSUCURSAL = " & codigo_sucursal & " " _
            & "WHERE I.ESTADO <> 1 AND I.TIPOINVENTARIO = 0 AND I.CODSUCURSAL = " & codigo_sucursal & " AND I.CODEMPRESA = " & codigo_empresa _
            & " /*AND P.CODFAMILIA BETWEEN @DESDEFLIA AND @HASTAFLIA AND P.CODLINEA BETWEEN @DESDELINEA AND @HASTALINEA " _
            & " AND P.CODRUBRO BETWEEN @DESDETIPO AND @HASTATIPO*/ " _
            & "GROUP BY ID.CODPRODUCTO, ID.FECHAVCTO, ID.LOTE /*UNION  " _
            & "/*ACA ENTRAN LOS NEGATIVOS Y POSITIVOS QUE NO ESTAN EN EL INVENTARIO*/ " _
            & "SELECT PS.CODPRODUCTO AS CODPRODUCTO, 0 AS CANTIDADENCONTRADA, ISNULL(PS.CANTIDAD, 0) AS STOCKACTUAL, Case ISNULL(P.COSTOPP, 0) WHEN 0 THEN P.ULTIMOCOSTO ELSE P.COSTOPP END  " _
            & "AS COSTOPPALCIERRE, ISNULL(PS.LOTE,'') AS LOTE, CONVERT(VARCHAR(10),PS.FECHAVCTO,103) AS FECHAVCTO FROM PRODUCTOSUCURSALVENCIMIENTO PS  INNER JOIN PRODUCTOS P ON PS.CODPRODUCTO = P.CODPRODUCTO  " _
            & "AND PS.CODSUCURSAL = " & codigo_sucursal & " /*AND P.CODFAMILIA BETWEEN @DESDEFLIA AND @HASTAFLIA " _
            & "AND P.CODLINEA BETWEEN @DESDELINEA AND @HASTALINEA AND P.CODRUBRO BETWEEN @DESDETIPO AND @HASTATIPO*/ and ps.codproducto not in (select " _
            & "codproducto from INVENTARIODETALLE ID, Inventario I   WHERE(i.CODINVENTARIO = ID.CODINVENTARIO And i.ESTADO <> 1)  AND I.TIPOINVENTARIO = 0 AND I.CODSUCURSAL = " & codigo_sucursal _
            & "  AND I.CODEMPRESA = " & codigo_empresa & " ) */ " _
            & "ORDER BY CODPRODUCTO"
            Try 'Intenta leer si algo sale mal en el Try te va a tirar un Exeption, si no sale mal te lee toda la consulta que esta en sql
                NumAjuste = 0
                reg21 = New DataTable("DETALLE")
                Dim adp As New SqlDataAdapter(sql, cnn1)
                adp.Fill(reg21)
                Dim numeroItem As Integer = 0
                Dim Orden As String = CStr(0), CantOPFinal As Decimal = 0, CostoOPFinal As Decimal = 0
                codDiferencia = max.MaximoMas1("CODDIFERENCIA", "INVENTARIODIFERENCIA", cnn1)
                For n1 = 0 To reg21.Rows.Count - 1
                    MandaVenc = sentFuncion.ExecuteScalar("SELECT MANEJAVENC FROM PRODUCTOS WHERE CODPRODUCTO = " & reg21.Rows(n1).Item("CODPRODUCTO"))
                    If MandaVenc = 1 Then
                        FechaVcto = reg21.Rows(n1).Item("FECHAVCTO")
                        Lote = reg21.Rows(n1).Item("LOTE")
                    Else
                        'en realidad la var FechaVcto, lote  hay que llenarlas para el caso de que el P maneja vencimiento, pero en el inventario
                        'pueden consignar vencimiento, o viene vacío
                        FechaVcto = ""
                        Lote = ""
                    End If

                    If MandaVenc = 1 Then
                        If Orden = "0" Then
                            Orden = reg21.Rows(n1).Item("CODPRODUCTO")
                        End If
                        If reg21.Rows(n1).Item("CODPRODUCTO") = Orden Then
                            CantOPFinal = CantOPFinal + reg21.Rows(n1).Item("CANTIDADENCONTRADA")
                            CostoOPFinal = CDec(sentFuncion.ExecuteScalar("SELECT ISNULL(SUM(CANTIDAD),0) FROM PRODUCTOSUCURSALVENCIMIENTO WHERE CODSUCURSAL = " & codigo_sucursal & " AND CODPRODUCTO = " & reg21.Rows(n1).Item("CODPRODUCTO") & " "))
                        Else
                            If codDiferencia = 0 Then codDiferencia = 1
                            sql = "INSERT INTO INVENTARIODIFERENCIA(CODDIFERENCIA, CODSUCURSAL, CODPRODUCTO, FECHACIERRE, CANTIDADENCONTRADA, STOCKACTUAL, COSTOPPALCIERRE, TIPOINVENTARIO, CODUSUARIO, CODEMPRESA, FECGRA, FECHAVCTO, LOTE) VALUES(" & codDiferencia & ", " & codigo_sucursal & ", " & Orden & ", @FECHA, " & CantOPFinal.ToString(CultureInfo.InvariantCulture) & ", " & CostoOPFinal.ToString(CultureInfo.InvariantCulture) & ", " & CostoOP & ", 0, " & codigo_usuario & ", " & codigo_empresa & ", GETDATE(), '" & reg21.Rows(n1 - 1).Item("FECHAVCTO") & "', '" & reg21.Rows(n1 - 1).Item("LOTE") & "')"
                            cmd.CommandText = sql
                            cmd.ExecuteNonQuery()
                            codDiferencia = codDiferencia + 1
                            CantOPFinal = 0
                            CostoOPFinal = 0
                            CantOPFinal = CantOPFinal + reg21.Rows(n1).Item("CANTIDADENCONTRADA")
                            CostoOPFinal = sentFuncion.ExecuteScalar("SELECT ISNULL(SUM(CANTIDAD),0) FROM PRODUCTOSUCURSALVENCIMIENTO WHERE CODSUCURSAL = " & codigo_sucursal & " AND CODPRODUCTO = " & reg21.Rows(n1).Item("CODPRODUCTO") & " ")
                        End If
                        Orden = reg21.Rows(n1).Item("CODPRODUCTO")
                    Else
                        If Orden = "0" Then
                            Orden = reg21.Rows(n1).Item("CODPRODUCTO")
                        End If
                        If reg21.Rows(n1).Item("CODPRODUCTO") = Orden Then
                            CantOPFinal = CantOPFinal + reg21.Rows(n1).Item("CANTIDADENCONTRADA")
                            CostoOPFinal = sentFuncion.ExecuteScalar("SELECT ISNULL(SUM(CANTIDAD),0) FROM PRODUCTOSUCURSAL WHERE CODSUCURSAL = " & codigo_sucursal & " AND CODPRODUCTO = " & reg21.Rows(n1).Item("CODPRODUCTO") & " ")
                        Else
                            If codDiferencia = 0 Then codDiferencia = 1
                            sql = "INSERT INTO INVENTARIODIFERENCIA(CODDIFERENCIA, CODSUCURSAL, CODPRODUCTO, FECHACIERRE, CANTIDADENCONTRADA, STOCKACTUAL, COSTOPPALCIERRE, TIPOINVENTARIO, CODUSUARIO, CODEMPRESA, FECGRA) VALUES(" & codDiferencia & ", " & codigo_sucursal & ", " & Orden & ", @FECHA, " & CantOPFinal.ToString(CultureInfo.InvariantCulture) & ", " & CostoOPFinal.ToString(CultureInfo.InvariantCulture) & ", " & CostoOP & ", 0, " & codigo_usuario & ", " & codigo_empresa & ", GETDATE())"
                            cmd.CommandText = sql
                            cmd.ExecuteNonQuery()
                            codDiferencia = codDiferencia + 1
                            CantOPFinal = 0
                            CostoOPFinal = 0
                            CantOPFinal = CantOPFinal + reg21.Rows(n1).Item("CANTIDADENCONTRADA")
                            CostoOPFinal = sentFuncion.ExecuteScalar("SELECT ISNULL(SUM(CANTIDAD),0) FROM PRODUCTOSUCURSAL WHERE CODSUCURSAL = " & codigo_sucursal & " AND CODPRODUCTO = " & reg21.Rows(n1).Item("CODPRODUCTO") & " ")
                        End If
                        Orden = CStr(reg21.Rows(n1).Item("CODPRODUCTO"))

                    End If
                    numeroItem = numeroItem + 1
                    cant = CStr(reg21.Rows(n1).Item("CANTIDADENCONTRADA"))
                    cant = cant.Replace(".", "")
                    cant = cant.Replace(",", ".")
                    cantactual = CStr(reg21.Rows(n1).Item("STOCKACTUAL"))
                    cantactual = cantactual.Replace(".", "")
                    cantactual = cantactual.Replace(",", ".")

                    CostoOP = reg21.Rows(n1).Item("COSTOPPALCIERRE")
                    CostoOP = CostoOP.Replace(".", "")
                    CostoOP = CostoOP.Replace(",", ".")

                    Dim resultadoCantidad As Decimal, ResultadoOP As Decimal, CostoDiferenciaCierreOP As String
                    Dim TotalCantidadcontada As Decimal = reg21.Rows(n1).Item("CANTIDADENCONTRADA")
                    Dim cantidadsegunsistema As Decimal = reg21.Rows(n1).Item("STOCKACTUAL")

                    resultadoCantidad = TotalCantidadcontada - cantidadsegunsistema

                    If resultadoCantidad <> 0 Then
                        If NumAjuste = 0 Then NumAjuste = 1
                        If codDiferencia = 0 Then codDiferencia = 1
                        sql = ""

                        ResultadoOP = reg21.Rows(n1).Item("COSTOPPALCIERRE")
                        ResultadoOP = resultadoCantidad * ResultadoOP
                        CostoDiferenciaCierreOP = CStr(Math.Abs(ResultadoOP))
                        CostoDiferenciaCierreOP = CostoDiferenciaCierreOP.Replace(".", "")
                        CostoDiferenciaCierreOP = CostoDiferenciaCierreOP.Replace(",", ".")
                    End If

                Next n1
                If reg21.Rows.Count > 0 Then
                    If MandaVenc = 1 Then
                        'este insert adentro y afuera del For es para mo perder el ultimo registro
                        sql = "INSERT INTO INVENTARIODIFERENCIA(CODDIFERENCIA, CODSUCURSAL, CODPRODUCTO, FECHACIERRE, CANTIDADENCONTRADA, STOCKACTUAL, COSTOPPALCIERRE, TIPOINVENTARIO, CODUSUARIO, CODEMPRESA, FECGRA, FECHAVCTO, LOTE) VALUES(" & codDiferencia & ", " & codigo_sucursal & ", " & Orden & ", @FECHA, " & CantOPFinal.ToString(CultureInfo.InvariantCulture) & ", " & CostoOPFinal.ToString(CultureInfo.InvariantCulture) & ", " & CostoOP & ", 0, " & codigo_usuario & ", " & codigo_empresa & ", GETDATE(), '" & FechaVcto & "', '" & Lote & "')"
                    Else
                        sql = "INSERT INTO INVENTARIODIFERENCIA(CODDIFERENCIA, CODSUCURSAL, CODPRODUCTO, FECHACIERRE, CANTIDADENCONTRADA, STOCKACTUAL, COSTOPPALCIERRE, TIPOINVENTARIO, CODUSUARIO, CODEMPRESA, FECGRA) VALUES(" & codDiferencia & ", " & codigo_sucursal & ", " & Orden & ", @FECHA, " & cant & ", " & cantactual & ", " & CostoOP & ", 0, " & codigo_usuario & ", " & codigo_empresa & ", GETDATE())"
                    End If
                    cmd.CommandText = sql
                    cmd.ExecuteNonQuery()
                End If

                'GENERAR AJUSTES
                numeroItem = 0
                Orden = "0"
                For n1 = 0 To reg21.Rows.Count - 1
                    numeroItem = numeroItem + 1
                    cant = CStr(reg21.Rows(n1).Item("CANTIDADENCONTRADA"))
                    cant = cant.Replace(".", "")
                    cant = cant.Replace(",", ".")
                    cantactual = CStr(reg21.Rows(n1).Item("STOCKACTUAL"))
                    cantactual = cantactual.Replace(".", "")
                    cantactual = cantactual.Replace(",", ".")

                    CostoOP = reg21.Rows(n1).Item("COSTOPPALCIERRE")
                    CostoOP = CostoOP.Replace(".", "")
                    CostoOP = CostoOP.Replace(",", ".")
                    MandaVenc = sentFuncion.ExecuteScalar("SELECT MANEJAVENC FROM PRODUCTOS WHERE CODPRODUCTO = " & reg21.Rows(n1).Item("CODPRODUCTO"))

                    If Orden = "0" Then
                        Orden = reg21.Rows(n1).Item("CODPRODUCTO")
                    End If
                    If reg21.Rows(n1).Item("CODPRODUCTO") = Orden Then
                        CantOPFinal = CantOPFinal + reg21.Rows(n1).Item("CANTIDADENCONTRADA")
                    End If
                    Dim ResultadoCant As Decimal, Resultado2 As Decimal, CostoDiferenciaCierre As String
                    Dim TotCantidadContada As Decimal = reg21.Rows(n1).Item("CANTIDADENCONTRADA")
                    Dim CantidadSistema As Decimal = reg21.Rows(n1).Item("STOCKACTUAL")

                    ResultadoCant = TotCantidadContada - CantidadSistema

                    Resultado2 = reg21.Rows(n1).Item("COSTOPPALCIERRE")
                    Resultado2 = ResultadoCant * Resultado2
                    CostoDiferenciaCierre = CStr(Math.Abs(Resultado2))
                    CostoDiferenciaCierre = CostoDiferenciaCierre.Replace(".", "")
                    CostoDiferenciaCierre = CostoDiferenciaCierre.Replace(",", ".")

                    Try
                        If MandaVenc = 1 Then
                            If reg21.Rows(n1).Item("CODPRODUCTO") <> Orden Or n1 = 0 Then
                                Dim reg24 As DataTable
                                Dim masR10 As String
                                reg24 = New DataTable("DETALLEPSV")
                                masR10 = "SELECT CODPRODUCTO, CANTIDAD, FECHAVCTO, LOTE FROM PRODUCTOSUCURSALVENCIMIENTO WHERE CODSUCURSAL = " & codigo_sucursal & " AND CODPRODUCTO = " & reg21.Rows(n1).Item("CODPRODUCTO") & " AND FECHAVCTO = '" & reg21.Rows(n1).Item("FECHAVCTO") & "' AND LOTE = '" & reg21.Rows(n1).Item("LOTE") & "' "
                                Dim ad24 As New SqlDataAdapter(masR10, cnn1)
                                ad24.Fill(reg24)
                                For n2 = 0 To reg24.Rows.Count() - 1
                                    If reg24.Rows(n2).Item("CANTIDAD") < TotCantidadContada Then
                                        Cant_Enc1_Fin = CStr(reg24.Rows(n2).Item("CANTIDAD"))
                                        Cant_Enc1_Fin = Cant_Enc1_Fin.Replace(".", "").Replace(",", ".")

                                        'INSERT POR MENOS COSTO
                                        NumAju2 = ""
                                        NumAju2 = "DECLARE @NUMERO NUMERIC(9), @CODAJUSTE NUMERIC(9) " & vbCrLf _
                                        & "SET @CODAJUSTE = (SELECT ISNULL(MAX(CODAJUSTE),0)+1 FROM AJUSTE) " & vbCrLf _
                                        & "SET @NUMERO = ISNULL((SELECT ISNULL(D.ULTIMO+1,1) AS ULTIMO FROM DETPC D WHERE D.CODEMPRESA = " & codigo_empresa & " AND D.CODSUCURSAL = " & codigo_sucursal & " AND D.IP = @IPMAQUINA AND D.CODCOMPROBANTE = @CODCOMPROBANTE), 1) " & vbCrLf _
                                        & "INSERT INTO AJUSTE(CODAJUSTE, CODMONEDA, CODUSUARIO, CODEMPRESA, CODSUCURSAL, CODCOMPROBANTE, NUMAJUSTE, FECHAAJUSTE, CODCONCEPTO, TIPOAJUSTE, COTIZACION1, COTIZACION2, TOTALCOSTOAJUSTE, FECGRA) " _
                                        & "VALUES (@CODAJUSTE, " & codmoneda & ", " & codigo_usuario & ", " & codigo_empresa & ", " & codigo_sucursal & ", @CODCOMPROBANTE, @numero, @FECHA, @MAS, 1, @COTIZACION1, @COTIZACION2, 0, '" & strFecha & "') " & vbCrLf
                                        NumAju2 = NumAju2 & "UPDATE DETPC SET ULTIMO =  @NUMERO WHERE IP = @IPMAQUINA AND CODEMPRESA = " & codigo_empresa & " AND CODSUCURSAL = " & codigo_sucursal & " AND CODCOMPROBANTE = @CODCOMPROBANTE " & vbCrLf
                                        NumAju2 = NumAju2 & "INSERT INTO AJUSTEDETALLE(CODPRODUCTO, CODAJUSTE, CANTIDADAJUSTE, COSTOPROMEDIO, COSTOULTIMO, FECHAVCTO, LOTE, LINEANUMERO) " _
                                        & "VALUES (" & reg21.Rows(n1).Item("CODPRODUCTO") & ", @CODAJUSTE, " & (TotCantidadContada - CDec(reg24.Rows(n2).Item("CANTIDAD"))).ToString(CultureInfo.InvariantCulture) & ", " & CostoOP & ", " & CostoOP & ", '" & reg21.Rows(n1).Item("FECHAVCTO") & "', '" & reg21.Rows(n1).Item("LOTE") & "', " & numeroItem & ") "
                                        NumAju2 = NumAju2 & "UPDATE AJUSTE SET TOTALCOSTOAJUSTE = TOTALCOSTOAJUSTE + " & CostoDiferenciaCierre & " WHERE CODAJUSTE = @CODAJUSTE " & vbCrLf
                                    End If
                                    If reg24.Rows(n2).Item("CANTIDAD") > TotCantidadContada Then
                                        Cant_Enc1_Fin = CStr(reg24.Rows(n2).Item("CANTIDAD"))
                                        Cant_Enc1_Fin = Cant_Enc1_Fin.Replace(".", "").Replace(",", ".")

                                        'INSERT MAS COSTO
                                        NumAju1 = ""
                                        NumAju1 = "DECLARE @NUMERO NUMERIC(9), @CODAJUSTEM NUMERIC(9) " & vbCrLf _
                                        & "SET @CODAJUSTEM = (SELECT ISNULL(MAX(CODAJUSTE),0)+1 FROM AJUSTE) " & vbCrLf _
                                        & "SET @NUMERO = ISNULL((SELECT ISNULL(D.ULTIMO+1,1) AS ULTIMO FROM DETPC D WHERE D.CODEMPRESA = " & codigo_empresa & " AND D.CODSUCURSAL = " & codigo_sucursal & " AND D.IP = @IPMAQUINA AND D.CODCOMPROBANTE = @CODCOMPROBANTE), 1) " & vbCrLf _
                                        & "INSERT INTO AJUSTE(CODAJUSTE, CODMONEDA, CODUSUARIO, CODEMPRESA, CODSUCURSAL, CODCOMPROBANTE, NUMAJUSTE, FECHAAJUSTE, CODCONCEPTO, TIPOAJUSTE, COTIZACION1, COTIZACION2, TOTALCOSTOAJUSTE, FECGRA) " _
                                        & "VALUES (@CODAJUSTEM, " & codmoneda & ", " & codigo_usuario & ", " & codigo_empresa & ", " & codigo_sucursal & ", @CODCOMPROBANTE, @numero, @FECHA, @MENOS,0, @COTIZACION1, @COTIZACION2, 0, '" & strFecha & "') " & vbCrLf
                                        NumAju1 = NumAju1 & "UPDATE DETPC SET ULTIMO =  @NUMERO WHERE IP = @IPMAQUINA AND CODEMPRESA = " & codigo_empresa & " AND CODSUCURSAL = " & codigo_sucursal & " AND CODCOMPROBANTE = @CODCOMPROBANTE " & vbCrLf
                                        NumAju1 = NumAju1 & "INSERT INTO AJUSTEDETALLE(CODPRODUCTO, CODAJUSTE, CANTIDADAJUSTE, COSTOPROMEDIO, COSTOULTIMO, FECHAVCTO, LOTE, LINEANUMERO) " _
                                        & "VALUES (" & reg21.Rows(n1).Item("CODPRODUCTO") & ", @CODAJUSTEM, " & (CDec(reg24.Rows(n2).Item("CANTIDAD")) - TotCantidadContada).ToString(CultureInfo.InvariantCulture) & ", " & CostoOP & ", " & CostoOP & ", '" & reg21.Rows(n1).Item("FECHAVCTO") & "', '" & reg21.Rows(n1).Item("LOTE") & "', " & numeroItem & ") "
                                        NumAju1 = NumAju1 & "UPDATE AJUSTE SET TOTALCOSTOAJUSTE = TOTALCOSTOAJUSTE + " & CostoDiferenciaCierre & " WHERE CODAJUSTE = @CODAJUSTEM " & vbCrLf
                                    End If
                                    If NumAju2 <> "" Then
                                        cmd.CommandText = NumAju2
                                        cmd.ExecuteNonQuery()
                                    End If

                                    If NumAju1 <> "" Then
                                        cmd.CommandText = NumAju1
                                        cmd.ExecuteNonQuery()
                                    End If

                                    'UPDATE PSV
                                    sql = ""
                                    sql = "UPDATE PRODUCTOSUCURSALVENCIMIENTO SET STOCKINICIAL = CANTIDAD WHERE CODPRODUCTO = " & reg24.Rows(n2).Item("CODPRODUCTO") & " AND CODSUCURSAL = " & codigo_sucursal & " AND FECHAVCTO = '" & reg24.Rows(n2).Item("FECHAVCTO") & "' AND LOTE = '" & reg24.Rows(n2).Item("LOTE").ToString().Replace("'", "''") & "' " & vbCrLf
                                    sql = sql & "UPDATE PRODUCTOSUCURSALVENCIMIENTO SET CANTIDAD = 0 WHERE CODPRODUCTO = " & reg24.Rows(n2).Item("CODPRODUCTO") & " AND CODSUCURSAL = " & codigo_sucursal & " AND FECHAVCTO = '" & reg24.Rows(n2).Item("FECHAVCTO") & "' AND LOTE = '" & reg24.Rows(n2).Item("LOTE").ToString().Replace("'", "''") & "' "
                                    cmd.CommandText = sql
                                    cmd.ExecuteNonQuery()

                                    NumAju2 = ""
                                    NumAju1 = ""
                                Next n2
                            End If
                        Else
                            If reg21.Rows(n1).Item("CODPRODUCTO") <> Orden Or n1 = 0 Then
                                Dim regPS As DataTable
                                Dim masRPS As String
                                regPS = New DataTable("DETALLEPSV")
                                masRPS = "SELECT CODPRODUCTO, CANTIDAD FROM PRODUCTOSUCURSAL WHERE CODSUCURSAL = " & codigo_sucursal & " AND CODPRODUCTO = " & reg21.Rows(n1).Item("CODPRODUCTO") & " AND CANTIDAD <> 0 "
                                Dim adPS As New SqlDataAdapter(masRPS, cnn1)
                                adPS.Fill(regPS)
                                For n2 = 0 To regPS.Rows.Count() - 1
                                    If regPS.Rows(n2).Item("CANTIDAD") < TotCantidadContada Then
                                        Cant_Enc1_Fin = CStr(regPS.Rows(n2).Item("CANTIDAD"))
                                        Cant_Enc1_Fin = Cant_Enc1_Fin.Replace(".", "").Replace(",", ".")

                                        'INSERT POR MENOS COSTO
                                        NumAju2 = ""
                                        NumAju2 = "DECLARE @NUMERO NUMERIC(9), @CODAJUSTE NUMERIC(9) " & vbCrLf _
                                        & "SET @CODAJUSTE = (SELECT ISNULL(MAX(CODAJUSTE),0)+1 FROM AJUSTE) " & vbCrLf _
                                        & "SET @NUMERO = ISNULL((SELECT ISNULL(D.ULTIMO+1,1) AS ULTIMO FROM DETPC D WHERE D.CODEMPRESA = " & codigo_empresa & " AND D.CODSUCURSAL = " & codigo_sucursal & " AND D.IP = @IPMAQUINA AND D.CODCOMPROBANTE = @CODCOMPROBANTE), 1) " & vbCrLf _
                                        & "INSERT INTO AJUSTE(CODAJUSTE, CODMONEDA, CODUSUARIO, CODEMPRESA, CODSUCURSAL, CODCOMPROBANTE, NUMAJUSTE, FECHAAJUSTE, CODCONCEPTO, TIPOAJUSTE, COTIZACION1, COTIZACION2, TOTALCOSTOAJUSTE, FECGRA) " _
                                        & "VALUES (@CODAJUSTE, " & codmoneda & ", " & codigo_usuario & ", " & codigo_empresa & ", " & codigo_sucursal & ", @CODCOMPROBANTE, @numero, @FECHA, @MAS, 1, @COTIZACION1, @COTIZACION2, 0, '" & strFecha & "') " & vbCrLf
                                        NumAju2 = NumAju2 & "UPDATE DETPC SET ULTIMO =  @NUMERO WHERE IP = @IPMAQUINA AND CODEMPRESA = " & codigo_empresa & " AND CODSUCURSAL = " & codigo_sucursal & " AND CODCOMPROBANTE = @CODCOMPROBANTE " & vbCrLf
                                        NumAju2 = NumAju2 & "INSERT INTO AJUSTEDETALLE(CODPRODUCTO, CODAJUSTE, CANTIDADAJUSTE, COSTOPROMEDIO, COSTOULTIMO, LINEANUMERO) " _
                                        & "VALUES (" & reg21.Rows(n1).Item("CODPRODUCTO") & ", @CODAJUSTE, " & (TotCantidadContada - CDec(regPS.Rows(n2).Item("CANTIDAD"))).ToString(CultureInfo.InvariantCulture) & ", " & CostoOP & ", " & CostoOP & ", " & numeroItem & ") "
                                        NumAju2 = NumAju2 & "UPDATE AJUSTE SET TOTALCOSTOAJUSTE = TOTALCOSTOAJUSTE + " & CostoDiferenciaCierre & " WHERE CODAJUSTE = @CODAJUSTE " & vbCrLf
                                    End If
                                    If regPS.Rows(n2).Item("CANTIDAD") > TotCantidadContada Then
                                        Cant_Enc1_Fin = CStr(regPS.Rows(n2).Item("CANTIDAD"))
                                        Cant_Enc1_Fin = Cant_Enc1_Fin.Replace(".", "").Replace(",", ".")

                                        'INSERT MAS COSTO
                                        NumAju1 = ""
                                        NumAju1 = "DECLARE @NUMERO NUMERIC(9), @CODAJUSTEM NUMERIC(9) " & vbCrLf _
                                        & "SET @CODAJUSTEM = (SELECT ISNULL(MAX(CODAJUSTE),0)+1 FROM AJUSTE) " & vbCrLf _
                                        & "SET @NUMERO = ISNULL((SELECT ISNULL(D.ULTIMO+1,1) AS ULTIMO FROM DETPC D WHERE D.CODEMPRESA = " & codigo_empresa & " AND D.CODSUCURSAL = " & codigo_sucursal & " AND D.IP = @IPMAQUINA AND D.CODCOMPROBANTE = @CODCOMPROBANTE), 1) " & vbCrLf _
                                        & "INSERT INTO AJUSTE(CODAJUSTE, CODMONEDA, CODUSUARIO, CODEMPRESA, CODSUCURSAL, CODCOMPROBANTE, NUMAJUSTE, FECHAAJUSTE, CODCONCEPTO, TIPOAJUSTE, COTIZACION1, COTIZACION2, TOTALCOSTOAJUSTE, FECGRA) " _
                                        & "VALUES (@CODAJUSTEM, " & codmoneda & ", " & codigo_usuario & ", " & codigo_empresa & ", " & codigo_sucursal & ", @CODCOMPROBANTE, @numero, @FECHA, @MENOS,0, @COTIZACION1, @COTIZACION2, 0, '" & strFecha & "') " & vbCrLf
                                        NumAju1 = NumAju1 & "UPDATE DETPC SET ULTIMO =  @NUMERO WHERE IP = @IPMAQUINA AND CODEMPRESA = " & codigo_empresa & " AND CODSUCURSAL = " & codigo_sucursal & " AND CODCOMPROBANTE = @CODCOMPROBANTE " & vbCrLf
                                        NumAju1 = NumAju1 & "INSERT INTO AJUSTEDETALLE(CODPRODUCTO, CODAJUSTE, CANTIDADAJUSTE, COSTOPROMEDIO, COSTOULTIMO, LINEANUMERO) " _
                                        & "VALUES (" & reg21.Rows(n1).Item("CODPRODUCTO") & ", @CODAJUSTEM, " & (CDec(regPS.Rows(n2).Item("CANTIDAD")) - TotCantidadContada).ToString(CultureInfo.InvariantCulture) & ", " & CostoOP & ", " & CostoOP & ", " & numeroItem & ") "
                                        NumAju1 = NumAju1 & "UPDATE AJUSTE SET TOTALCOSTOAJUSTE = TOTALCOSTOAJUSTE + " & CostoDiferenciaCierre & " WHERE CODAJUSTE = @CODAJUSTEM " & vbCrLf
                                    End If
                                    If NumAju2 <> "" Then
                                        cmd.CommandText = NumAju2
                                        cmd.ExecuteNonQuery()
                                    End If

                                    If NumAju1 <> "" Then
                                        cmd.CommandText = NumAju1
                                        cmd.ExecuteNonQuery()
                                    End If

                                    sql = ""
                                    sql = "UPDATE PRODUCTOSUCURSAL SET STOCKINICIAL = CANTIDAD WHERE CODPRODUCTO = " & regPS.Rows(n2).Item("CODPRODUCTO") & " AND CODSUCURSAL = " & codigo_sucursal & " " & vbCrLf
                                    sql = sql & "UPDATE PRODUCTOSUCURSAL SET CANTIDAD = 0 WHERE CODPRODUCTO = " & regPS.Rows(n2).Item("CODPRODUCTO") & " AND CODSUCURSAL = " & codigo_sucursal & " "
                                    cmd.CommandText = sql
                                    cmd.ExecuteNonQuery()

                                    NumAju2 = ""
                                    NumAju1 = ""
                                Next n2
                            End If
                        End If 'If MandaVenc = 1 Then

                    Catch ex As Exception
                        Throw
                    End Try
                    Orden = reg21.Rows(n1).Item("CODPRODUCTO")
                Next n1
                Orden = "0"
                For n1 = 0 To reg21.Rows.Count - 1
                    numeroItem = numeroItem + 1
                    cant = CStr(reg21.Rows(n1).Item("CANTIDADENCONTRADA"))
                    cant = cant.Replace(".", "")
                    cant = cant.Replace(",", ".")
                    cantactual = CStr(reg21.Rows(n1).Item("STOCKACTUAL"))
                    cantactual = cantactual.Replace(".", "")
                    cantactual = cantactual.Replace(",", ".")

                    CostoOP = reg21.Rows(n1).Item("COSTOPPALCIERRE")
                    CostoOP = CostoOP.Replace(".", "")
                    CostoOP = CostoOP.Replace(",", ".")
                    MandaVenc = sentFuncion.ExecuteScalar("SELECT MANEJAVENC FROM PRODUCTOS WHERE CODPRODUCTO = " & reg21.Rows(n1).Item("CODPRODUCTO"))
                    If Orden = "0" Then
                        Orden = reg21.Rows(n1).Item("CODPRODUCTO")
                    End If
                    If reg21.Rows(n1).Item("CODPRODUCTO") = Orden Then
                        CantOPFinal = CantOPFinal + reg21.Rows(n1).Item("CANTIDADENCONTRADA")
                    End If
                    Dim CostoDiferenciaCierre As String
                    Dim TotalCantContada As Decimal = reg21.Rows(n1).Item("CANTIDADENCONTRADA")
                    Dim CantidadActual As Decimal = reg21.Rows(n1).Item("STOCKACTUAL")
                    Dim resultadosist As Decimal
                    resultadosist = TotalCantContada - CantidadActual

                    Dim resultado2sist As Decimal
                    resultado2sist = reg21.Rows(n1).Item("COSTOPPALCIERRE")
                    resultado2sist = resultadosist * resultado2sist
                    CostoDiferenciaCierre = CStr(Math.Abs(resultado2sist))
                    CostoDiferenciaCierre = CostoDiferenciaCierre.Replace(".", "")
                    CostoDiferenciaCierre = CostoDiferenciaCierre.Replace(",", ".")

                    Dim reg24 As DataTable
                    Dim masR10 As String
                    reg24 = New DataTable("DETALLEPSV")
                    masR10 = "SELECT CODPRODUCTO, CANTIDAD, FECHAVCTO, LOTE FROM PRODUCTOSUCURSALVENCIMIENTO WHERE CODSUCURSAL = " & codigo_sucursal & " AND CODPRODUCTO = " & reg21.Rows(n1).Item("CODPRODUCTO") & " AND CANTIDAD <> 0 "
                    cmd.CommandText = masR10
                    Dim ad24 As New SqlDataAdapter(cmd)
                    ad24.Fill(reg24)
                    For n2 = 0 To reg24.Rows.Count() - 1

                        If reg24.Rows(n2).Item("CANTIDAD") < 0 Then
                            Cant_Enc1_Fin = CStr(reg24.Rows(n2).Item("CANTIDAD"))
                            Cant_Enc1_Fin = Cant_Enc1_Fin.Replace(".", "").Replace(",", ".")

                            'INSERT POR MENOS COSTO
                            NumAju2 = ""
                            NumAju2 = "DECLARE @NUMERO NUMERIC(9), @CODAJUSTE NUMERIC(9) " & vbCrLf _
                            & "SET @CODAJUSTE = (SELECT ISNULL(MAX(CODAJUSTE),0)+1 FROM AJUSTE) " & vbCrLf _
                            & "SET @NUMERO = ISNULL((SELECT ISNULL(D.ULTIMO+1,1) AS ULTIMO FROM DETPC D WHERE D.CODEMPRESA = " & codigo_empresa & " AND D.CODSUCURSAL = " & codigo_sucursal & " AND D.IP = @IPMAQUINA AND D.CODCOMPROBANTE = @CODCOMPROBANTE), 1) " & vbCrLf _
                            & "INSERT INTO AJUSTE(CODAJUSTE, CODMONEDA, CODUSUARIO, CODEMPRESA, CODSUCURSAL, CODCOMPROBANTE, NUMAJUSTE, FECHAAJUSTE, CODCONCEPTO, TIPOAJUSTE, COTIZACION1, COTIZACION2, TOTALCOSTOAJUSTE, FECGRA) " _
                            & "VALUES (@CODAJUSTE, " & codmoneda & ", " & codigo_usuario & ", " & codigo_empresa & ", " & codigo_sucursal & ", @CODCOMPROBANTE, @numero, @FECHA, @MAS, 1, @COTIZACION1, @COTIZACION2, 0, '" & strFecha & "') " & vbCrLf
                            NumAju2 = NumAju2 & "UPDATE DETPC SET ULTIMO =  @NUMERO WHERE IP = @IPMAQUINA AND CODEMPRESA = " & codigo_empresa & " AND CODSUCURSAL = " & codigo_sucursal & " AND CODCOMPROBANTE = @CODCOMPROBANTE " & vbCrLf
                            NumAju2 = NumAju2 & "INSERT INTO AJUSTEDETALLE(CODPRODUCTO, CODAJUSTE, CANTIDADAJUSTE, COSTOPROMEDIO, COSTOULTIMO, FECHAVCTO, LOTE, LINEANUMERO) " _
                            & "VALUES (" & reg21.Rows(n1).Item("CODPRODUCTO") & ", @CODAJUSTE, " & (TotalCantContada - CDec(reg24.Rows(n2).Item("CANTIDAD"))).ToString(CultureInfo.InvariantCulture) & ", " & CostoOP & ", " & CostoOP & ", '" & reg21.Rows(n1).Item("FECHAVCTO") & "', '" & reg21.Rows(n1).Item("LOTE") & "', " & numeroItem & ") "
                            NumAju2 = NumAju2 & "UPDATE AJUSTE SET TOTALCOSTOAJUSTE = TOTALCOSTOAJUSTE + " & CostoDiferenciaCierre & " WHERE CODAJUSTE = @CODAJUSTE " & vbCrLf
                        End If
                        If reg24.Rows(n2).Item("CANTIDAD") > TotalCantContada Then
                            Cant_Enc1_Fin = CStr(reg24.Rows(n2).Item("CANTIDAD"))
                            Cant_Enc1_Fin = Cant_Enc1_Fin.Replace(".", "").Replace(",", ".")

                            'INSERT MAS COSTO
                            NumAju1 = ""
                            NumAju1 = "DECLARE @NUMERO NUMERIC(9), @CODAJUSTEM NUMERIC(9) " & vbCrLf _
                            & "SET @CODAJUSTEM = (SELECT ISNULL(MAX(CODAJUSTE),0)+1 FROM AJUSTE) " & vbCrLf _
                            & "SET @NUMERO = ISNULL((SELECT ISNULL(D.ULTIMO+1,1) AS ULTIMO FROM DETPC D WHERE D.CODEMPRESA = " & codigo_empresa & " AND D.CODSUCURSAL = " & codigo_sucursal & " AND D.IP = @IPMAQUINA AND D.CODCOMPROBANTE = @CODCOMPROBANTE), 1) " & vbCrLf _
                            & "INSERT INTO AJUSTE(CODAJUSTE, CODMONEDA, CODUSUARIO, CODEMPRESA, CODSUCURSAL, CODCOMPROBANTE, NUMAJUSTE, FECHAAJUSTE, CODCONCEPTO, TIPOAJUSTE, COTIZACION1, COTIZACION2, TOTALCOSTOAJUSTE, FECGRA) " _
                            & "VALUES (@CODAJUSTEM, " & codmoneda & ", " & codigo_usuario & ", " & codigo_empresa & ", " & codigo_sucursal & ", @CODCOMPROBANTE, @numero, @FECHA, @MENOS,0, @COTIZACION1, @COTIZACION2, 0, '" & strFecha & "') " & vbCrLf
                            NumAju1 = NumAju1 & "UPDATE DETPC SET ULTIMO =  @NUMERO WHERE IP = @IPMAQUINA AND CODEMPRESA = " & codigo_empresa & " AND CODSUCURSAL = " & codigo_sucursal & " AND CODCOMPROBANTE = @CODCOMPROBANTE " & vbCrLf
                            NumAju1 = NumAju1 & "INSERT INTO AJUSTEDETALLE(CODPRODUCTO, CODAJUSTE, CANTIDADAJUSTE, COSTOPROMEDIO, COSTOULTIMO, FECHAVCTO, LOTE, LINEANUMERO) " _
                            & "VALUES (" & reg21.Rows(n1).Item("CODPRODUCTO") & ", @CODAJUSTEM, " & (CDec(reg24.Rows(n2).Item("CANTIDAD")) - TotalCantContada).ToString(CultureInfo.InvariantCulture) & ", " & CostoOP & ", " & CostoOP & ", '" & reg21.Rows(n1).Item("FECHAVCTO") & "', '" & reg21.Rows(n1).Item("LOTE") & "', " & numeroItem & ") "
                            NumAju1 = NumAju1 & "UPDATE AJUSTE SET TOTALCOSTOAJUSTE = TOTALCOSTOAJUSTE + " & CostoDiferenciaCierre & " WHERE CODAJUSTE = @CODAJUSTEM " & vbCrLf
                        End If

                        If NumAju2 <> "" Then
                            cmd.CommandText = NumAju2
                            cmd.ExecuteNonQuery()
                        End If

                        If NumAju1 <> "" Then
                            cmd.CommandText = NumAju1
                            cmd.ExecuteNonQuery()
                        End If

                        'UPDATE PSV
                        sql = ""
                        sql = "UPDATE PRODUCTOSUCURSALVENCIMIENTO SET STOCKINICIAL = CANTIDAD WHERE CODPRODUCTO = " & reg24.Rows(n2).Item("CODPRODUCTO") & " AND CODSUCURSAL = " & codigo_sucursal & " AND FECHAVCTO = '" & reg24.Rows(n2).Item("FECHAVCTO") & "' AND LOTE = '" & reg24.Rows(n2).Item("LOTE") & "' " & vbCrLf
                        sql = sql & "UPDATE PRODUCTOSUCURSALVENCIMIENTO SET CANTIDAD = 0 WHERE CODPRODUCTO = " & reg24.Rows(n2).Item("CODPRODUCTO") & " AND CODSUCURSAL = " & codigo_sucursal & " AND FECHAVCTO = '" & reg24.Rows(n2).Item("FECHAVCTO") & "' AND LOTE = '" & reg24.Rows(n2).Item("LOTE") & "' "
                        cmd.CommandText = sql
                        cmd.ExecuteNonQuery()

                        NumAju2 = ""
                        NumAju1 = ""
                    Next n2
                Next n1

                Orden = "0"
                cantidadAcumulada = 0
                cant_enc = CStr(0)
                For n3 = 0 To reg21.Rows.Count - 1
                    If Orden = "0" Then
                        Orden = reg21.Rows(n3).Item("CODPRODUCTO")
                    End If
                    MandaVenc = sentFuncion.ExecuteScalar("SELECT MANEJAVENC FROM PRODUCTOS WHERE CODPRODUCTO = " & reg21.Rows(n3).Item("CODPRODUCTO"))
                    If MandaVenc = 1 Then
                        If reg21.Rows(n3).Item("CODPRODUCTO") = Orden Then
                            cantidadAcumulada = cantidadAcumulada + reg21.Rows(n3).Item("CANTIDADENCONTRADA")
                            sql = ""
                            sql = "select isnull(codproducto,0) as existe from productosucursalVENCIMIENTO where codsucursal = " & codigo_sucursal & " and codproducto = " & reg21.Rows(n3).Item("Codproducto") & " AND FECHAVCTO = '" & reg21.Rows(n3).Item("FECHAVCTO") & "' AND LOTE = '" & reg21.Rows(n3).Item("LOTE") & "' "
                            cmd.CommandText = sql
                            dr = cmd.ExecuteReader
                            resultado = 0
                            Try
                                While dr.Read
                                    If dr.Item("existe") = 0 Then
                                        resultado = 0
                                    Else
                                        resultado = 1
                                    End If
                                End While
                            Catch
                            Finally
                                dr.Close()
                            End Try
                            cant_enc = CStr(reg21.Rows(n3).Item("CANTIDADENCONTRADA"))
                            cant_enc = cant_enc.Replace(".", "").Replace(",", ".")
                            If resultado = 0 Then
                                sql = ""
                                sql = "INSERT INTO PRODUCTOSUCURSALVENCIMIENTO(CODPRODUCTO, CODSUCURSAL, CANTIDAD, STOCKINICIAL, ULTIMOINVENTARIO, FECGRA, FECHAVCTO, LOTE) VALUES (" & reg21.Rows(n3).Item("Codproducto") & ", " & codigo_sucursal & ", " & cant_enc & ", 0, @FECHA, '" & strFecha & "', '" & reg21.Rows(n3).Item("FECHAVCTO") & "', '" & reg21.Rows(n3).Item("LOTE") & "')"
                            Else
                                sql = ""
                                sql = "UPDATE PRODUCTOSUCURSALVENCIMIENTO SET CANTIDAD = " & cant_enc & ", ULTIMOINVENTARIO = @FECHA, FECGRA = GETDATE() WHERE CODSUCURSAL = " & codigo_sucursal & " AND CODPRODUCTO = " & reg21.Rows(n3).Item("Codproducto") & " AND FECHAVCTO = '" & reg21.Rows(n3).Item("FECHAVCTO") & "' AND LOTE = '" & reg21.Rows(n3).Item("LOTE") & "' "
                            End If
                            cmd.CommandText = sql
                            cmd.ExecuteNonQuery()
                        Else
                            cantidadAcumulada = reg21.Rows(n3).Item("CANTIDADENCONTRADA")
                            'Select para ver si existe
                            sql = ""
                            sql = "select isnull(codproducto,0) as existe from productosucursalVENCIMIENTO where codsucursal = " & codigo_sucursal & " and codproducto = " & reg21.Rows(n3).Item("Codproducto") & " AND FECHAVCTO = '" & reg21.Rows(n3).Item("FECHAVCTO") & "' AND LOTE = '" & reg21.Rows(n3).Item("LOTE") & "' "
                            cmd.CommandText = sql
                            dr = cmd.ExecuteReader
                            resultado = 0
                            Try
                                While dr.Read
                                    If dr.Item("existe") = 0 Then
                                        resultado = 0
                                    Else
                                        resultado = 1
                                    End If
                                End While
                            Catch
                            Finally
                                dr.Close()
                            End Try
                            cant_enc = CStr(reg21.Rows(n3).Item("CANTIDADENCONTRADA"))
                            cant_enc = cant_enc.Replace(".", "").Replace(",", ".")
                            If resultado = 0 Then
                                sql = ""
                                sql = "INSERT INTO PRODUCTOSUCURSALVENCIMIENTO(CODPRODUCTO, CODSUCURSAL, CANTIDAD, STOCKINICIAL, ULTIMOINVENTARIO, FECGRA, FECHAVCTO, LOTE) VALUES (" & reg21.Rows(n3).Item("Codproducto") & ", " & codigo_sucursal & ", " & cant_enc & ", 0, @FECHA, '" & strFecha & "', '" & reg21.Rows(n3).Item("FECHAVCTO") & "', '" & reg21.Rows(n3).Item("LOTE") & "')"
                            Else
                                sql = ""
                                sql = "UPDATE PRODUCTOSUCURSALVENCIMIENTO SET CANTIDAD = " & cant_enc & ", ULTIMOINVENTARIO = @FECHA, FECGRA = GETDATE() WHERE CODSUCURSAL = " & codigo_sucursal & " AND CODPRODUCTO = " & reg21.Rows(n3).Item("Codproducto") & " AND FECHAVCTO = '" & reg21.Rows(n3).Item("FECHAVCTO") & "' AND LOTE = '" & reg21.Rows(n3).Item("LOTE") & "' "
                            End If
                            cmd.CommandText = sql
                            cmd.ExecuteNonQuery()
                            sql = ""
                            sql = "select isnull(codproducto,0) as existe from productosucursal where codsucursal = " & codigo_sucursal & " and codproducto = " & reg21.Rows(n3).Item("Codproducto") & " "
                            cmd.CommandText = sql
                            dr = cmd.ExecuteReader
                            resultado = 0
                            Try
                                While dr.Read
                                    If dr.Item("existe") = 0 Then
                                        resultado = 0
                                    Else
                                        resultado = 1
                                    End If
                                End While
                            Catch
                            Finally
                                dr.Close()
                            End Try

                            If resultado = 0 Then
                                sql = ""
                                sql = "INSERT INTO PRODUCTOSUCURSAL(CODPRODUCTO, CODSUCURSAL, CANTIDAD, STOCKINICIAL, ULTIMOINVENTARIO, FECGRA) VALUES (" & reg21.Rows(n3).Item("Codproducto") & ", " & codigo_sucursal & ", " & cantidadAcumulada.ToString(CultureInfo.InvariantCulture) & ", 0, @FECHA, '" & strFecha & "')"
                            Else
                                sql = ""
                                sql = "UPDATE PRODUCTOSUCURSAL SET CANTIDAD = " & cantidadAcumulada.ToString(CultureInfo.InvariantCulture) & ", ULTIMOINVENTARIO = @FECHA, FECGRA = GETDATE() WHERE CODSUCURSAL = " & codigo_sucursal & " AND CODPRODUCTO = " & reg21.Rows(n3).Item("Codproducto") & " "
                            End If
                            cmd.CommandText = sql
                            cmd.ExecuteNonQuery()
                        End If
                    Else
                        sql = ""
                        sql = "select isnull(codproducto,0) as existe from productosucursal where codsucursal = " & codigo_sucursal & " and codproducto = " & reg21.Rows(n3).Item("Codproducto") & " "
                        cmd.CommandText = sql
                        dr = cmd.ExecuteReader
                        resultado = 0
                        Try
                            While dr.Read
                                If dr.Item("existe") = 0 Then
                                    resultado = 0
                                Else
                                    resultado = 1
                                End If
                            End While
                        Catch
                        Finally
                            dr.Close()
                        End Try
                        cant_enc = CStr(reg21.Rows(n3).Item("cantidadencontrada"))
                        cant_enc = cant_enc.Replace(".", "").Replace(",", ".")
                        If resultado = 0 Then
                            sql = ""
                            sql = "INSERT INTO PRODUCTOSUCURSAL(CODPRODUCTO, CODSUCURSAL, CANTIDAD, STOCKINICIAL, ULTIMOINVENTARIO, FECGRA) VALUES (" & reg21.Rows(n3).Item("Codproducto") & ", " & codigo_sucursal & ", " & cant_enc & ", 0, @FECHA, '" & strFecha & "')"
                        Else
                            sql = ""
                            sql = "UPDATE PRODUCTOSUCURSAL SET CANTIDAD = " & cant_enc & ", ULTIMOINVENTARIO = @FECHA, FECGRA = GETDATE() WHERE CODSUCURSAL = " & codigo_sucursal & " AND CODPRODUCTO = " & reg21.Rows(n3).Item("Codproducto") & " "
                        End If
                        cmd.CommandText = sql
                        cmd.ExecuteNonQuery()
                    End If
                    cant_enc = CStr(reg21.Rows(n3).Item("CANTIDADENCONTRADA"))
                    cant_enc = cant_enc.Replace(".", "").Replace(",", ".")
                    Orden = reg21.Rows(n3).Item("CODPRODUCTO")
                Next

                sql = ""
                sql = "select isnull(codproducto,0) as existe from productosucursal where codsucursal = " & codigo_sucursal & " and codproducto = " & Orden & " "
                cmd.CommandText = sql
                dr = cmd.ExecuteReader
                resultado = 0
                Try
                    While dr.Read
                        If dr.Item("existe") = 0 Then
                            resultado = 0
                        Else
                            resultado = 1
                        End If
                    End While
                Catch
                Finally
                    dr.Close()
                End Try

                If MandaVenc = 1 Then cant_enc = cantidadAcumulada.ToString(CultureInfo.InvariantCulture)
                If resultado = 0 Then
                    sql = ""
                    sql = "INSERT INTO PRODUCTOSUCURSAL(CODPRODUCTO, CODSUCURSAL, CANTIDAD, STOCKINICIAL, ULTIMOINVENTARIO, FECGRA) VALUES (" & Orden & ", " & codigo_sucursal & ", " & cant_enc & ", 0, @FECHA, '" & strFecha & "')"
                Else
                    sql = ""
                    sql = "UPDATE PRODUCTOSUCURSAL SET CANTIDAD = " & cant_enc & ", ULTIMOINVENTARIO = @FECHA, FECGRA = GETDATE() WHERE CODSUCURSAL = " & codigo_sucursal & " AND CODPRODUCTO = " & Orden & " "
                End If
                cmd.CommandText = sql
                cmd.ExecuteNonQuery()

            Catch ex As Exception
                Throw
            Finally
                ser1.Cerrar(cnn1)
            End Try

            Dim drCabecera As SqlDataReader
            drCabecera = LeerInventarioParcialCabecera(codigo_empresa, codigo_sucursal)
            While drCabecera.Read
                sql = "UPDATE INVENTARIO SET ESTADO = 1 WHERE CODINVENTARIO = " & drCabecera.Item("codinventario") & " "
                cmd.CommandText = sql
                cmd.ExecuteNonQuery()
            End While
            drCabecera.Close()
            miTrans.Commit()
            Return 0
        Catch ex As Exception
            Try
                miTrans.Rollback("CierreInventario")
                MsgBox(ex.ToString)
            Catch ex2 As SqlException

                If miTrans.Connection IsNot Nothing Then
                    Return 1
                End If
            End Try
            Return 1
        Finally
            ser.Cerrar(cnn)
            If Not cnnTrans Is cnn Then ser.Cerrar(cnnTrans)
        End Try

    End Function


End Class

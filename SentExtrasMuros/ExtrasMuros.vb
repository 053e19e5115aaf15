Imports SentAuditoria
Imports System.Data.SqlClient

Public Class ExtrasMuros

    Dim funcion As New Funcion.Funcion()
    Dim auditoria As New Auditoria()
    Dim ser As New BD.ABD()

    Dim sqlc As New SqlConnection
    Dim sqlc1 As New SqlConnection

    Dim cmd As New SqlCommand
    Dim cmd1 As New SqlCommand

    Dim myTrans As SqlTransaction

    Dim sql As String

    Dim dtCodigo As New DataTable("CODIGO")
    Dim dtDescripcion As New DataTable("DESCRIPCION")
    Dim dt As New DataTable("RESULTADO")
    Dim dtdetalle As New DataTable("DETALLE")

    Dim dr As SqlDataReader

    Dim da As SqlDataAdapter
    Dim ds As DataSet
    Dim INACTIVO As Integer

    Public Function DsRecorrerCodigo(ByVal Codigo_Empresa As Long) As DataTable

        dtCodigo.Rows.Clear()

        ser.Abrir(sqlc)

        sql = ""
        sql = "SELECT CODEXTRAMURO FROM EXTRAMURO WHERE CODEMPRESA = " & Codigo_Empresa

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
    Public Function DsRecorrerDescripcion(ByVal codigo_de_busqueda As Long, ByVal empcodigo As Long) As DataTable
        dtDescripcion.Rows.Clear()

        ser.Abrir(sqlc)

        sql = ""
        sql = " SELECT EX.CODSUCURSAL, RTRIM(S.NUMSUCURSAL) AS NUMSUCURSAL,  " & vbCrLf &
              " RTRIM(S.DESSUCURSAL) AS DESSUCURSAL,  " & vbCrLf &
              " EX.CODEXTRAMURO, EX.CODTECNICO, LTRIM(RTRIM(C.DESMEDICO)) AS DESTECNICO,  " & vbCrLf &
              " RTRIM(C.NUMMEDICO) AS NUMTECNICO, " & vbCrLf &
              " ISNULL(M.CODMEDICO, 0) AS CODMEDICO, RTRIM(ISNULL(M.NUMMEDICO, '')) AS NUMMEDICO, " & vbCrLf &
              " RTRIM(ISNULL(M.DESMEDICO, '')) AS DESMEDICO, " & vbCrLf &
              " CONVERT(VARCHAR(10), EX.FECHAEXTRAMURO, 103) AS FECHAEXTRAMURO ,  " & vbCrLf &
              " EX.NUMEXTRAMURO, ISNULL(LTRIM(RTRIM(U.DESUSUARIO)),'') AS DESUSUARIO , RTRIM(P.DESCIUDAD)+'-'+ RTRIM(D.DESZONA) AS DESDEPARTAMENTO , " & vbCrLf &
              " EX.CODCIUDAD, P.NUMCIUDAD,LTRIM(RTRIM(P.DESCIUDAD)) AS DESCIUDAD, P.DESCIUDAD+ RTRIM(ISNULL(D.DESzona, '')) AS DESDEPARTAMENTO ,  " & vbCrLf &
              " ISNULL(EX.CODCENTRO, 0) AS CODCENTRO, ISNULL(RTRIM(CC.NUMCENTRO),'') AS NUMCENTRO, " & vbCrLf &
              " ISNULL(LTRIM(RTRIM(CC.DESCENTRO)), '') AS DESCENTRO, ISNULL(LTRIM(RTRIM(EX.BARRIO)),'') AS BARRIO ," & vbCrLf &
              " ISNULL(R.CODRUTA, 0) AS CODTURNO, ISNULL(RTRIM(R.NUMRUTA),'') AS NUMTURNO, ISNULL(LTRIM(RTRIM(R.DESRUTA)), '') AS TURNO " & vbCrLf &
              " FROM EXTRAMURO EX WITH (NOLOCK) " & vbCrLf &
              " LEFT OUTER JOIN MEDICO C WITH (NOLOCK) ON C.CODMEDICO = EX.CODTECNICO  " & vbCrLf &
              " LEFT OUTER JOIN MEDICO M  WITH (NOLOCK) ON M.CODMEDICO = EX.CODMEDICO  " & vbCrLf &
              " LEFT OUTER JOIN CENTROCOSTO CC WITH (NOLOCK) ON CC.CODCENTRO = EX.CODCENTRO " & vbCrLf &
              " INNER JOIN USUARIO U WITH (NOLOCK) ON U.CODUSUARIO = EX.CODUSUARIO  " & vbCrLf &
              " LEFT OUTER JOIN  CIUDAD P  WITH (NOLOCK) ON P.CODCIUDAD = EX.CODCIUDAD " & vbCrLf &
              " LEFT OUTER JOIN ZONA D WITH (NOLOCK) ON P.CODZONA= D.CODZONA " & vbCrLf &
              " INNER JOIN SUCURSAL S WITH (NOLOCK) ON S.CODSUCURSAL = EX.CODSUCURSAL " & vbCrLf &
              " LEFT OUTER JOIN RUTAS R  WITH (NOLOCK) ON EX.CODRUTA=R.CODRUTA " & vbCrLf &
              " WHERE EX.CODEXTRAMURO =  " & codigo_de_busqueda & " " & vbCrLf &
              " AND EX.CODEMPRESA = " & empcodigo & " "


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
    Public Function DsRecorrerDetalle(ByVal codigoAjuste As Long) As DataTable


        ser.Abrir(sqlc)

        dtdetalle.Rows.Clear()

        sql = ""
        ''EXTRAMUROS DETALLE PARA GRILLAS
        sql = " SELECT ISNULL(MM.CODMEDICO,0)AS CODIGOMEDICO, ISNULL(ltrim(rtrim(MM.NUMMEDICO)),'') AS NROMEDICO, ISNULL(ltrim(rtrim(MM.DESMEDICO)),'') AS MEDICO,AD.CODEXTRAMURO, AD.DESCRIPCIONCLIENTE as DescripcionPaciente," & vbCrLf &
              " ISNULL(AD.CODMEDICO2,0)AS CODIGOMEDICO2, ISNULL(rtrim(MM2.NUMMEDICO),'') AS NROMEDICO2, ISNULL(ltrim(rtrim(MM2.DESMEDICO)),'') AS MEDICO2," & vbCrLf &
              " ISNULL(AD.CODMEDICO3,0)AS CODIGOMEDICO3, ISNULL(ltrim(rtrim(MM3.NUMMEDICO)),'') AS NROMEDICO3, ISNULL(ltrim(rtrim(MM3.DESMEDICO)),'') AS MEDICO3," & vbCrLf &
              " P.CODSEXO, RTRIM(ltrim(rtrim(P.NUMSEXO))) AS NUMSEXO, " & vbCrLf &
              " ISNULL(CONVERT(VARCHAR, AD.FECHASERVICIO, 103), '') AS FechaProcedimiento," & vbCrLf &
              " ISNULL(rtrim(LTRIM(RTRIM(AD.NUMCEDULA))),'')AS NUMCEDULA," & vbCrLf &
              " ISNULL(CONVERT(VARCHAR, AD.FECHANACIMIENTO, 103), '') AS FECNAC, " & vbCrLf &
              " AD.NUMTELEFONO AS TELEF, AD.CODCLIENTEEXTRAMURO, " & vbCrLf &
              " /*TURNOS*/" & vbCrLf &
              " ISNULL(ltrim(rtrim(Rt.CODRUTA)), 0) AS CODIGORUTA, ISNULL(ltrim(RTRIM(Rt.NUMRUTA)),'') AS NRORUTA, ISNULL(LTRIM(RTRIM(Rt.DESRUTA)), '') AS RUTA," & vbCrLf &
              " ISNULL(ltrim(rtrim(Rt2.CODRUTA)), 0) AS CODIGORUTA1, ISNULL(ltrim(RTRIM(Rt2.NUMRUTA)),'') AS NRORUTA1, ISNULL(LTRIM(RTRIM(Rt2.DESRUTA)), '') AS RUTA1," & vbCrLf &
              " ISNULL(ltrim(rtrim(Rt3.CODRUTA)), 0) AS CODIGORUTA2, ISNULL(ltrim(RTRIM(Rt3.NUMRUTA)),'') AS NRORUTA2, ISNULL(LTRIM(RTRIM(Rt3.DESRUTA)), '') AS RUTA2," & vbCrLf &
              " ISNULL(ltrim(rtrim(AD.CONTROL)),'')  AS [CONTROL]," & vbCrLf &
              " case ISNULL(LTRIM(RTRIM(AD.DIABETES)),'') when 'NULL'  then ''ELSE  ISNULL(LTRIM(RTRIM(AD.DIABETES)),'')END DIABETES," & vbCrLf &
              " case ISNULL(LTRIM(RTRIM(AD.HIPERTENSION)),'') when 'NULL'  then ''ELSE  ISNULL(LTRIM(RTRIM(AD.HIPERTENSION)),'')END HIPERTENSION, " & vbCrLf &
              " ISNULL(LTRIM(RTRIM(AD.PLANQUIRURGICO)),'')AS PLANQUIRURGICO," & vbCrLf &
              " ISNULL(LTRIM(RTRIM(AD.FICHANUMERO)),'')AS FICHANUMERO, " & vbCrLf &
              " ISNULL(LTRIM(RTRIM(AD.REFRACCION)),'')AS REFRACCION," & vbCrLf &
              " ISNULL(LTRIM(RTRIM(AD.ATENCION)),'')AS ATENCION," & vbCrLf &
              " ISNULL(LTRIM(RTRIM(AD.INGRESO)),'')AS INGRESO," & vbCrLf &
              " ISNULL(AD.CODOTROSPROGRAMAS,0) AS CODCENTRO1, " & vbCrLf &
              " ISNULL(RTRIM(CEN.NUMPROCEDIMIENTOEXTRAMURO),'') AS NUMCENTRO1, " & vbCrLf &
              " ISNULL(RTRIM(CEN.DESPROCEDIMIENTOEXTRAMURO), '') AS DESCENTRO1, " & vbCrLf &
              " ISNULL(AD.CODESPECIALISTA,0) AS CODESPECIALISTA, " & vbCrLf &
              " ISNULL(RTRIM(MEDI.NUMPROCEDIMIENTOEXTRAMURO),'') AS NROESPECIALISTA, " & vbCrLf &
              " ISNULL(RTRIM(MEDI.DESPROCEDIMIENTOEXTRAMURO), '') AS DESESPECIALISTA," & vbCrLf &
              " ISNULL(AD.CODCIUDAD,0) AS CODCIUDAD, " & vbCrLf &
              " ISNULL(RTRIM(CIU.NUMCIUDAD),'') AS NUMCIUDAD, " & vbCrLf &
              " ISNULL(RTRIM(CIU.DESCIUDAD), '') AS DESCIUDAD, " & vbCrLf &
              " ISNULL(AD.CODOTROSPROGRAMAS,0) AS CODCENTRO1," & vbCrLf &
              " ISNULL(RTRIM(CEN.NUMPROCEDIMIENTOEXTRAMURO),'') AS NUMCENTRO1, " & vbCrLf &
              " ISNULL(RTRIM(CEN.DESPROCEDIMIENTOEXTRAMURO), '') AS DESCENTRO1, " & vbCrLf &
              " /*ORDEN DE CIRUGIAS CATARATAS*/" & vbCrLf &
              " ISNULL(R.CODPROCEDIMIENTOEXTRAMURO,0) AS CodProcedimiento, " & vbCrLf &
              " ISNULL(RTRIM(R.NUMPROCEDIMIENTOEXTRAMURO),'') AS NumProcedimiento, " & vbCrLf &
              " ISNULL(RTRIM(R.DESPROCEDIMIENTOEXTRAMURO ), '') AS DesProcedimiento, " & vbCrLf &
              " /*ORDEN DE CIRUGIAS DE RETINA*/" & vbCrLf &
              " ISNULL(RR.CODPROCEDIMIENTOEXTRAMURO,0) AS CODPROCEDIMIENTOEXTRAMURO1, " & vbCrLf &
              " ISNULL(RTRIM(RR.NUMPROCEDIMIENTOEXTRAMURO),'') AS NUMPROCEDIMIENTOEXTRAMURO1, " & vbCrLf &
              " ISNULL(RTRIM(RR.DESPROCEDIMIENTOEXTRAMURO),'') AS DESPROCEDIMIENTOEXTRAMURO1," & vbCrLf &
              " /*OTRAS CIRUGÍAS*/" & vbCrLf &
              " ISNULL(RRR.CODPROCEDIMIENTOEXTRAMURO,0) AS CODPROCEDIMIENTOEXTRAMURO2, " & vbCrLf &
              " ISNULL(RTRIM(RRR.NUMPROCEDIMIENTOEXTRAMURO),'') AS NUMPROCEDIMIENTOEXTRAMURO2, " & vbCrLf &
              " ISNULL(RTRIM(RRR.DESPROCEDIMIENTOEXTRAMURO),'') AS DESPROCEDIMIENTOEXTRAMURO2," & vbCrLf &
              " /*ORDEN DE ESTUDIOS*/" & vbCrLf &
              " ISNULL(OP.CODORDENESTUDIO,0) AS CodOrdenEstudio, " & vbCrLf &
              " ISNULL(RTRIM(OP.NUMORDENESTUDIO),'') AS NumOrdenEstudio, " & vbCrLf &
              " ISNULL(RTRIM(OP.DESORDENESTUDIO),'') AS DesOrdenEstudio," & vbCrLf &
              " ISNULL(OP2.CODORDENESTUDIO,0) AS CodOrdenEstudio2, " & vbCrLf &
              " ISNULL(RTRIM(OP2.NUMORDENESTUDIO),'') AS NumOrdenEstudio2, " & vbCrLf &
              " ISNULL(RTRIM(OP2.DESORDENESTUDIO),'') AS DesOrdenEstudio2, " & vbCrLf &
              " ISNULL(OP3.CODORDENESTUDIO,0) AS CodOrdenEstudio3, " & vbCrLf &
              " ISNULL(RTRIM(OP3.NUMORDENESTUDIO),'') AS NumOrdenEstudio3, " & vbCrLf &
              " ISNULL(RTRIM(OP3.DESORDENESTUDIO),'') AS DesOrdenEstudio3," & vbCrLf &
              " ISNULL(OP4.CODORDENESTUDIO,0) AS CodOrdenEstudio4,  " & vbCrLf &
              " ISNULL(RTRIM(OP4.NUMORDENESTUDIO),'') AS NumOrdenEstudio4,  " & vbCrLf &
              " ISNULL(RTRIM(OP4.DESORDENESTUDIO),'') AS DesOrdenEstudio4, " & vbCrLf &
              " ISNULL(OP5.CODORDENESTUDIO,0) AS CodOrdenEstudio5,  " & vbCrLf &
              " ISNULL(RTRIM(OP5.NUMORDENESTUDIO),'') AS NumOrdenEstudio5," & vbCrLf &
              " ISNULL(RTRIM(OP5.DESORDENESTUDIO),'') AS DesOrdenEstudio5, " & vbCrLf &
              " ISNULL(OP6.CODORDENESTUDIO,0) AS CodOrdenEstudio6,  " & vbCrLf &
              " ISNULL(RTRIM(OP6.NUMORDENESTUDIO),'') AS NumOrdenEstudio6,  " & vbCrLf &
              " ISNULL(RTRIM(OP6.DESORDENESTUDIO),'') AS DesOrdenEstudio6, " & vbCrLf &
              " /*ESTUDIO PROCEDIMIENTOS*/" & vbCrLf &
              " ISNULL(EP.CODESTUDIOPROCEDIMIENTO,0) AS CodProceEstudio, " & vbCrLf &
              " ISNULL(RTRIM(EP.NUMESTUDIOPROCEDIMIENTO),'') AS NumProceEstudio, " & vbCrLf &
              " ISNULL(RTRIM(EP.DESESTUDIOPROCEDIMIENTO),'') AS DesProceEstudio, " & vbCrLf &
              " ISNULL(EP2.CODESTUDIOPROCEDIMIENTO,0) AS CodProceEstudio2, " & vbCrLf &
              " ISNULL(RTRIM(EP2.NUMESTUDIOPROCEDIMIENTO),'') AS NumProceEstudio2, " & vbCrLf &
              " ISNULL(RTRIM(EP2.DESESTUDIOPROCEDIMIENTO),'') AS DesProceEstudio2," & vbCrLf &
              " ISNULL(EP3.CODESTUDIOPROCEDIMIENTO,0) AS CodProceEstudio3, " & vbCrLf &
              " ISNULL(RTRIM(EP3.NUMESTUDIOPROCEDIMIENTO),'') AS NumProceEstudio3, " & vbCrLf &
              " ISNULL(RTRIM(EP3.DESESTUDIOPROCEDIMIENTO),'') AS DesProceEstudio3, " & vbCrLf &
              " ISNULL(EP4.CODESTUDIOPROCEDIMIENTO,0) AS CodProceEstudio4, " & vbCrLf &
              " ISNULL(RTRIM(EP4.NUMESTUDIOPROCEDIMIENTO),'') AS NumProceEstudio4,  " & vbCrLf &
              " ISNULL(RTRIM(EP4.DESESTUDIOPROCEDIMIENTO),'') AS DesProceEstudio4,  " & vbCrLf &
              " ISNULL(EP5.CODESTUDIOPROCEDIMIENTO,0) AS CodProceEstudio5,  " & vbCrLf &
              " ISNULL(RTRIM(EP5.NUMESTUDIOPROCEDIMIENTO),'') AS NumProceEstudio5, " & vbCrLf &
              " ISNULL(RTRIM(EP5.DESESTUDIOPROCEDIMIENTO),'') AS DesProceEstudio5, " & vbCrLf &
              " /*****************************/" & vbCrLf &
              " /*INTERCONSULTAS*/" & vbCrLf &
              " ISNULL(INTER.CODINTERCONSULTAS,0) AS CodInterConsultas, " & vbCrLf &
              " ISNULL(RTRIM(INTER.NUMINTERCONSULTAS),'') AS NumInterConsultas, " & vbCrLf &
              " ISNULL(RTRIM(INTER.DESINTERCONSULTAS),'') AS DesInterConsultas, " & vbCrLf &
              " ISNULL(INTER2.CODINTERCONSULTAS,0) AS CodInterConsultas2, " & vbCrLf &
              " ISNULL(RTRIM(INTER2.NUMINTERCONSULTAS),'') AS NumInterConsultas2, " & vbCrLf &
              " ISNULL(RTRIM(INTER2.DESINTERCONSULTAS),'') AS DesInterConsultas2," & vbCrLf &
              " /*************************************/ " & vbCrLf &
              " /*DIAGNOSTICOS*/" & vbCrLf &
              " ISNULL(DP1.CODDIAGNOSTICO,0) AS CODDIAGNOSTICO1, " & vbCrLf &
              " ISNULL(RTRIM(DP1.CODIGO),'') AS CODIGODIAGNOSTICO1, " & vbCrLf &
              " ISNULL(RTRIM(DP1.DESDIAGNOSTICO),'') AS DESDIAGNOSTICO1, " & vbCrLf &
              " ISNULL(DP2.CODDIAGNOSTICO,0) AS CODDIAGNOSTICO2, " & vbCrLf &
              " ISNULL(RTRIM(DP2.CODIGO),'') AS CODIGODIAGNOSTICO2, " & vbCrLf &
              " ISNULL(RTRIM(DP2.DESDIAGNOSTICO),'') AS DESDIAGNOSTICO2," & vbCrLf &
              " ISNULL(DP3.CODDIAGNOSTICO,0) AS CODDIAGNOSTICO3, " & vbCrLf &
              " ISNULL(RTRIM(DP3.CODIGO),'') AS CODIGODIAGNOSTICO3, " & vbCrLf &
              " ISNULL(RTRIM(DP3.DESDIAGNOSTICO),'') AS DESDIAGNOSTICO3," & vbCrLf &
              "/****************************************/" & vbCrLf &
              "/*DISCAPACIDAD*/ " & vbCrLf &
              " ISNULL (DISCA.CODDISCAPACIDAD,0) AS CODDISCAPACIDAD," & vbCrLf &
              " ISNULL (DISCA.NUMDISCAPACIDAD,'') AS NUMDISCAPACIDAD," & vbCrLf &
              " ISNULL (DISCA.DESDISCAPACIDAD,'') AS DESDISCAPACIDAD," & vbCrLf &
              " /*PROGRAMAS */" & vbCrLf &
              " ISNULL(cc.CODCENTRO, 0) AS CODIGOPROGRAMA, ISNULL(RTRIM(CC.NUMCENTRO),'') AS NROPROGRAMA, " & vbCrLf &
              " ISNULL(LTRIM(RTRIM(CC.DESCENTRO)), '') AS PROGRAMA" & vbCrLf &
              " FROM EXTRAMURODETALLE AD " & vbCrLf &
              " INNER JOIN SEXO P ON P.CODSEXO = AD.CODSEXO " & vbCrLf &
              " LEFT JOIN MEDICO MM ON AD.CODMEDICO=MM.CODMEDICO " & vbCrLf &
              " LEFT JOIN MEDICO MM2 ON AD.CODMEDICO2=MM2.CODMEDICO " & vbCrLf &
              " LEFT JOIN MEDICO MM3 ON AD.CODMEDICO3=MM3.CODMEDICO " & vbCrLf &
              " LEFT JOIN PROCEDIMIENTOEXTRAMURO R    WITH (NOLOCK) ON R.CODPROCEDIMIENTOEXTRAMURO= AD.CODPROCEDIMIENTOEXTRAMURO " & vbCrLf &
              " LEFT JOIN PROCEDIMIENTOEXTRAMURO RR   WITH (NOLOCK) ON RR.CODPROCEDIMIENTOEXTRAMURO= AD.CODRETINA " & vbCrLf &
              " LEFT JOIN PROCEDIMIENTOEXTRAMURO RRR  WITH (NOLOCK) ON RRR.CODPROCEDIMIENTOEXTRAMURO= AD.CODOTRASCIRUGIAS " & vbCrLf &
              " LEFT JOIN ESTUDIOPROCEDIMIENTO EP  WITH (NOLOCK)  ON  EP.CODESTUDIOPROCEDIMIENTO= AD.CODESTUDIOPROCEDIMIENTO" & vbCrLf &
              " LEFT JOIN ESTUDIOPROCEDIMIENTO EP2 WITH (NOLOCK)  ON EP2.CODESTUDIOPROCEDIMIENTO= AD.CODESTUDIOPROCEDIMIENTO2 " & vbCrLf &
              " LEFT JOIN ESTUDIOPROCEDIMIENTO EP3 WITH (NOLOCK) ON EP3.CODESTUDIOPROCEDIMIENTO= AD.CODESTUDIOPROCEDIMIENTO3 " & vbCrLf &
              " LEFT JOIN ESTUDIOPROCEDIMIENTO EP4 WITH (NOLOCK) ON EP4.CODESTUDIOPROCEDIMIENTO= AD.CODESTUDIOPROCEDIMIENTO4   " & vbCrLf &
              " LEFT JOIN ESTUDIOPROCEDIMIENTO EP5 WITH (NOLOCK) ON EP5.CODESTUDIOPROCEDIMIENTO= AD.CODESTUDIOPROCEDIMIENTO5 " & vbCrLf &
              " LEFT JOIN INTERCONSULTAS INTER  WITH (NOLOCK)  ON  INTER.CODINTERCONSULTAS= AD.CODINTERCONSULTAS " & vbCrLf &
              " LEFT JOIN INTERCONSULTAS INTER2 WITH (NOLOCK)  ON INTER2.CODINTERCONSULTAS= AD.CODINTERCONSULTAS2" & vbCrLf &
              " LEFT JOIN DISCAPACIDAD DIS  WITH (NOLOCK) ON DIS.CODDISCAPACIDAD= AD.CODDISCAPACIDAD" & vbCrLf &
              " LEFT JOIN ORDENESTUDIO OP   WITH (NOLOCK) ON OP.CODORDENESTUDIO= AD.CODORDENESTUDIO" & vbCrLf &
              " LEFT JOIN ORDENESTUDIO OP2  WITH (NOLOCK) ON OP2.CODORDENESTUDIO= AD.CODORDENESTUDIO2" & vbCrLf &
              " LEFT JOIN ORDENESTUDIO OP3  WITH (NOLOCK) ON OP3.CODORDENESTUDIO= AD.CODORDENESTUDIO3" & vbCrLf &
              " LEFT JOIN ORDENESTUDIO OP4  WITH (NOLOCK) ON OP4.CODORDENESTUDIO= AD.CODORDENESTUDIO4 " & vbCrLf &
              " LEFT JOIN ORDENESTUDIO OP5  WITH (NOLOCK) ON OP5.CODORDENESTUDIO= AD.CODORDENESTUDIO5 " & vbCrLf &
              " LEFT JOIN ORDENESTUDIO OP6  WITH (NOLOCK) ON OP6.CODORDENESTUDIO= AD.CODORDENESTUDIO6 " & vbCrLf &
              " LEFT JOIN DIAGNOSTICOPACIENTE DP1 WITH (NOLOCK)  ON DP1.CODDIAGNOSTICO=AD.CODDIAGNOSTICO1" & vbCrLf &
              " LEFT JOIN DIAGNOSTICOPACIENTE DP2 WITH (NOLOCK) ON DP2.CODDIAGNOSTICO=AD.CODDIAGNOSTICO2" & vbCrLf &
              " LEFT JOIN DIAGNOSTICOPACIENTE DP3 WITH (NOLOCK) ON DP3.CODDIAGNOSTICO=AD.CODDIAGNOSTICO3" & vbCrLf &
              " LEFT JOIN DISCAPACIDAD DISCA  WITH (NOLOCK) ON DISCA.CODDISCAPACIDAD=AD.CODDISCAPACIDAD " & vbCrLf &
              " LEFT JOIN PROCEDIMIENTOEXTRAMURO CEN  WITH (NOLOCK) ON CEN.CODPROCEDIMIENTOEXTRAMURO=AD.CODOTROSPROGRAMAS " & vbCrLf &
              " LEFT JOIN PROCEDIMIENTOEXTRAMURO MEDI  WITH (NOLOCK) ON MEDI.CODPROCEDIMIENTOEXTRAMURO=AD.CODESPECIALISTA " & vbCrLf &
              " LEFT JOIN CIUDAD CIU  WITH (NOLOCK) ON CIU.CODCIUDAD=AD.CODCIUDAD " & vbCrLf &
              " LEFT OUTER JOIN RUTAS Rt  WITH (NOLOCK) ON ad.CODRUTA=Rt.CODRUTA " & vbCrLf &
              " LEFT OUTER JOIN RUTAS Rt2  WITH (NOLOCK) ON ad.CODRUTA2=Rt2.CODRUTA " & vbCrLf &
              " LEFT OUTER JOIN RUTAS Rt3  WITH (NOLOCK) ON ad.CODRUTA3=Rt3.CODRUTA" & vbCrLf &
              " LEFT OUTER JOIN CENTROCOSTO CC WITH (NOLOCK) ON CC.CODCENTRO = ad.CODCENTRO " & vbCrLf &
              " WHERE AD.CODEXTRAMURO = " & codigoAjuste & ""


        Try

            cmd.Connection = sqlc
            cmd.CommandText = sql
            da = New SqlDataAdapter(cmd)
            da.Fill(dtdetalle)

        Catch ex As Exception
            MsgBox(ex.ToString)
        Finally
            ser.Cerrar(sqlc)
        End Try
        Return dtdetalle

    End Function

    Public Function Insertar(ByVal CodMedico As Long, ByVal CodTecnico As Long, ByVal CodCiudad As String, ByVal fecha As String, ByVal Codigo_Sucursal As Long, ByVal Codigo_Usuario As Long, ByVal Codigo_Empresa As Long, ByVal Barrio As String, ByVal numExtraMuro As String, ByVal codCentro As Long, ByVal Turno As String, ByRef detalles As DataTable) As Long

        Dim numero As String
        Dim codigo As Long
        Dim CodigoCliente As String
        Dim codcli As String = ""
        Dim FecNac As String = ""
        Dim Control As String = ""
        Dim BeginTransCount As Object = "NULL"

        ser.Abrir(sqlc)

        ' Begin a local transaction.
        myTrans = sqlc.BeginTransaction(IsolationLevel.ReadCommitted, "InsertarExtraMuro")

        ' Assign transaction object for a pending local transaction.
        cmd.Connection = sqlc
        cmd.Transaction = myTrans

        If CodMedico = 0 Then codcli = "null" Else codcli = CStr(CodMedico)
        If Turno = "" Then Turno = "NULL"
        Try
            'Iniciamos nuestro trançando
            sql = ""
            sql = "DECLARE @EXISTE INTEGER, " & vbCrLf &
                            "@CONDICION INTEGER, " & vbCrLf &
                            "@NUMEROCOMPROBANTE INTEGER, " & vbCrLf &
                            "@NUMORDEN INTEGER, " & vbCrLf &
                            "@CODIGO AS NUMERIC(18) " & vbCrLf &
                            "SET @CODIGO = (SELECT ISNULL(MAX(CODEXTRAMURO), 0) + 1 FROM EXTRAMURO) " & vbCrLf &
                            "SET @CONDICION = 10 " & vbCrLf &
                            "SET @NUMORDEN = (SELECT ISNULL(MAX(NUMEXTRAMURO), 0) + 1 FROM EXTRAMURO) " & vbCrLf &
                            "WHILE @CONDICION = 10 " & vbCrLf &
                            vbTab & "BEGIN " & vbCrLf &
                            vbTab & vbTab & "SELECT @EXISTE=ISNULL(MAX(CODEXTRAMURO),0) FROM EXTRAMURO " & vbCrLf &
                            "       WHERE NUMEXTRAMURO = @NUMORDEN " & vbCrLf &
                            vbTab & vbTab & "IF @EXISTE = 0 " & vbCrLf &
                            vbTab & vbTab & vbTab & "BEGIN " & vbCrLf &
                            vbTab & vbTab & vbTab & vbTab & "SET @NUMEROCOMPROBANTE = @NUMORDEN " & vbCrLf &
                            vbTab & vbTab & vbTab & vbTab & "SET @CONDICION=20 " & vbCrLf &
                            vbTab & vbTab & vbTab & "END " & vbCrLf &
                            vbTab & vbTab & "ELSE " & vbCrLf &
                            vbTab & vbTab & vbTab & "BEGIN " & vbCrLf &
                            vbTab & vbTab & vbTab & vbTab & "SET @NUMORDEN=@NUMORDEN + 1 " & vbCrLf &
                            vbTab & vbTab & vbTab & "END " & vbCrLf &
                            vbTab & vbTab & "END " & vbCrLf &
            " INSERT INTO EXTRAMURO (CODEXTRAMURO, NUMEXTRAMURO, CODMEDICO, CODTECNICO, " & vbCrLf &
                            " CODCIUDAD, BARRIO, FECHAEXTRAMURO, FECGRA, CODEMPRESA, CODSUCURSAL, " & vbCrLf &
                            " CODUSUARIO, CODCENTRO,CODRUTA) VALUES ( @CODIGO, @NUMEROCOMPROBANTE, " & codcli & ", " & vbCrLf &
                            " NULL, NULL, @BARRIO, " & vbCrLf &
                            " @FECHA, GETDATE(), " & Codigo_Empresa & ", " & vbCrLf &
                            " " & Codigo_Sucursal & ", " & Codigo_Usuario & ", NULL,NULL)" & vbCrLf &
                            "SELECT @CODIGO AS CODIGO, @NUMEROCOMPROBANTE AS NUMERO "
            cmd.CommandText = sql
            cmd.Parameters.Clear()
            cmd.Parameters.AddWithValue("@BARRIO", If(Barrio, ""))
            cmd.Parameters.AddWithValue("@FECHA", If(fecha, ""))
            dr = cmd.ExecuteReader
            If dr.HasRows Then
                dr.Read()
                codigo = dr("CODIGO")
                numero = dr("NUMERO")
                dr.Close()
            End If
            cmd.Parameters.Clear()

            Dim codigoDetalle As Long
            codigoDetalle = (funcion.Maximo("CODCLIENTEEXTRAMURO", "EXTRAMURODETALLE  WITH (NOLOCK)")) + 1

            '**** DETALLE ****

            sql = ""

            For i As Integer = 0 To detalles.Rows.Count - 1

                CodigoCliente = funcion.Descripcion_Tabla("CODCLIENTE", "CLIENTES", "NUMCEDULA", detalles.Rows(i).Item("NumCedula"), Codigo_Empresa)

                If CodigoCliente = "0" Then CodigoCliente = "null"

                Dim CodProceEtapa1, CodProceEtapa2, CodProceEtapa3, CodProceEtapa4, CodProceEtapa5 As String
                Dim CodOrdEtapa11, CodOrdEtapa12, CodOrdEtapa13, CodOrdEtapa14, CodOrdEtapa15 As String
                Dim CodOrdEtapa21, CodOrdEtapa22, CodOrdEtapa23 As String
                Dim CodProcedimientoCatarata As String
                Dim CodOrCatarata1, CodOrCatarata2 As String
                Dim Diag1, Diag2, Diag3, Dis As String
                Dim Plan, RefOptico, Hipertension, Diabetes, Atencion As String
                Dim NumCentro, NumCentro1, CodCiu As String
                Dim ingreso1 As String = ""

                If IsDBNull(detalles.Rows(i).Item("FecNac")) OrElse detalles.Rows(i).Item("FecNac") = "" Then
                    FecNac = "NULL"
                Else
                    FecNac = "'" & detalles.Rows(i).Item("FecNac") & "'"
                End If

                Dim Pr4 As Object = detalles.Rows(i).Item("CodProcedimiento")
                If IsDBNull(detalles.Rows(i).Item("CodProcedimiento")) Then
                    CodProcedimientoCatarata = "NULL"
                ElseIf Pr4 = "0" Then
                    CodProcedimientoCatarata = "NULL"
                Else
                    CodProcedimientoCatarata = "" & detalles.Rows(i).Item("CodProcedimiento") & ""
                End If


                Dim Pr1 As Object = detalles.Rows(i).Item("CodProceEstudio")
                If IsDBNull(detalles.Rows(i).Item("CodProceEstudio")) Then
                    CodProceEtapa1 = "NULL"
                ElseIf Pr1 = "0" Then
                    CodProceEtapa1 = "NULL"
                Else
                    CodProceEtapa1 = "" & detalles.Rows(i).Item("CodProceEstudio") & ""
                End If

                Dim Pr2 As Object = detalles.Rows(i).Item("CodProceEstudio2")
                If IsDBNull(detalles.Rows(i).Item("CodProceEstudio2")) Then
                    CodProceEtapa2 = "NULL"
                ElseIf Pr2 = "0" Then
                    CodProceEtapa2 = "NULL"
                Else
                    CodProceEtapa2 = "" & detalles.Rows(i).Item("CodProceEstudio2") & ""
                End If

                Dim Pr3 As Object = detalles.Rows(i).Item("CodProceEstudio3")
                If IsDBNull(detalles.Rows(i).Item("CodProceEstudio3")) Then
                    CodProceEtapa3 = "NULL"
                ElseIf Pr3 = "0" Then
                    CodProceEtapa3 = "NULL"
                Else
                    CodProceEtapa3 = "" & detalles.Rows(i).Item("CodProceEstudio3") & ""
                End If

                Dim Pr5 As Object = detalles.Rows(i).Item("CodProceEstudio4")
                If IsDBNull(detalles.Rows(i).Item("CodProceEstudio4")) Then
                    CodProceEtapa4 = "NULL"
                ElseIf Pr5 = "0" Then
                    CodProceEtapa4 = "NULL"
                Else
                    CodProceEtapa4 = "" & detalles.Rows(i).Item("CodProceEstudio4") & ""
                End If

                Dim Pr6 As Object = detalles.Rows(i).Item("CodProceEstudio5")
                If IsDBNull(detalles.Rows(i).Item("CodProceEstudio5")) Then
                    CodProceEtapa5 = "NULL"
                ElseIf Pr6 = "0" Then
                    CodProceEtapa5 = "NULL"
                Else
                    CodProceEtapa5 = "" & detalles.Rows(i).Item("CodProceEstudio5") & ""
                End If

                Dim Cod11 As Object = detalles.Rows(i).Item("CodOrdenEstudio")
                If IsDBNull(detalles.Rows(i).Item("CodOrdenEstudio")) Then
                    CodOrdEtapa11 = "NULL"
                ElseIf Cod11 = "0" Then
                    CodOrdEtapa11 = "NULL"
                Else
                    CodOrdEtapa11 = "" & detalles.Rows(i).Item("CodOrdenEstudio") & ""
                End If

                Dim Cod12 As Object = detalles.Rows(i).Item("CodOrdenEstudio2")
                If IsDBNull(detalles.Rows(i).Item("CodOrdenEstudio2")) Then
                    CodOrdEtapa12 = "NULL"
                ElseIf Cod12 = "0" Then
                    CodOrdEtapa12 = "NULL"
                Else
                    CodOrdEtapa12 = "" & detalles.Rows(i).Item("CodOrdenEstudio2") & ""
                End If

                Dim Cod13 As Object = detalles.Rows(i).Item("CodOrdenEstudio3")
                If IsDBNull(detalles.Rows(i).Item("CodOrdenEstudio3")) Then
                    CodOrdEtapa13 = "NULL"
                ElseIf Cod13 = "0" Then
                    CodOrdEtapa13 = "NULL"
                Else
                    CodOrdEtapa13 = "" & detalles.Rows(i).Item("CodOrdenEstudio3") & ""
                End If

                Dim Cod14 As Object = detalles.Rows(i).Item("CodOrdenEstudio4")
                If IsDBNull(detalles.Rows(i).Item("CodOrdenEstudio4")) Then
                    CodOrdEtapa14 = "NULL"
                ElseIf Cod14 = "0" Then
                    CodOrdEtapa14 = "NULL"
                Else
                    CodOrdEtapa14 = "" & detalles.Rows(i).Item("CodOrdenEstudio4") & ""
                End If

                Dim Cod15 As Object = detalles.Rows(i).Item("CodOrdenEstudio5")
                If IsDBNull(detalles.Rows(i).Item("CodOrdenEstudio5")) Then
                    CodOrdEtapa15 = "NULL"
                ElseIf Cod15 = "0" Then
                    CodOrdEtapa15 = "NULL"
                Else
                    CodOrdEtapa15 = "" & detalles.Rows(i).Item("CodOrdenEstudio5") & ""
                End If

                Dim Cod16 As Object = detalles.Rows(i).Item("CodOrdenEstudio6")
                If IsDBNull(detalles.Rows(i).Item("CodOrdenEstudio6")) Then
                    CodOrdEtapa21 = "NULL"
                ElseIf Cod16 = "0" Then
                    CodOrdEtapa21 = "NULL"
                Else
                    CodOrdEtapa21 = "" & detalles.Rows(i).Item("CodOrdenEstudio6") & ""
                End If

                Dim Cod17 As Object = detalles.Rows(i).Item("CodInterConsultas")
                If IsDBNull(detalles.Rows(i).Item("CodInterConsultas")) Then
                    CodOrdEtapa22 = "NULL"
                ElseIf Cod17 = "0" Then
                    CodOrdEtapa22 = "NULL"
                Else
                    CodOrdEtapa22 = "" & detalles.Rows(i).Item("CodInterConsultas") & ""
                End If

                Dim Cod18 As Object = detalles.Rows(i).Item("CodInterConsultas2")
                If IsDBNull(detalles.Rows(i).Item("CodInterConsultas2")) Then
                    CodOrdEtapa23 = "NULL"
                ElseIf Cod18 = "0" Then
                    CodOrdEtapa23 = "NULL"
                Else
                    CodOrdEtapa23 = "" & detalles.Rows(i).Item("CodInterConsultas2") & ""
                End If

                Dim CodMed As Object = detalles.Rows(i).Item("CODIGOMEDICO")
                If IsDBNull(detalles.Rows(i).Item("CODIGOMEDICO")) Then
                    CodMed = "NULL"
                ElseIf CodMed = "0" Then
                    CodMed = "NULL"
                Else
                    CodMed = "" & detalles.Rows(i).Item("CODIGOMEDICO") & ""
                End If

                Dim CodMed1 As Object = detalles.Rows(i).Item("CODIGOMEDICO2")
                If IsDBNull(detalles.Rows(i).Item("CODIGOMEDICO2")) Then
                    CodMed1 = "NULL"
                ElseIf CodMed1 = "0" Then
                    CodMed1 = "NULL"
                Else
                    CodMed1 = "" & detalles.Rows(i).Item("CODIGOMEDICO2") & ""
                End If

                Dim CodMed2 As Object = detalles.Rows(i).Item("CODIGOMEDICO3")
                If IsDBNull(detalles.Rows(i).Item("CODIGOMEDICO3")) Then
                    CodMed2 = "NULL"
                ElseIf CodMed2 = "0" Then
                    CodMed2 = "NULL"
                Else
                    CodMed2 = "" & detalles.Rows(i).Item("CODIGOMEDICO3") & ""
                End If

                Dim CodRutas As Object = detalles.Rows(i).Item("CODIGORUTA")
                If IsDBNull(detalles.Rows(i).Item("CODIGORUTA")) Then
                    CodRutas = "NULL"
                ElseIf CodRutas = "0" Then
                    CodRutas = "NULL"
                Else
                    CodRutas = "" & detalles.Rows(i).Item("CODIGORUTA") & ""
                End If

                Dim CodRutas1 As Object = detalles.Rows(i).Item("CODIGORUTA1")
                If IsDBNull(detalles.Rows(i).Item("CODIGORUTA1")) Then
                    CodRutas1 = "NULL"
                ElseIf CodRutas1 = "0" Then
                    CodRutas1 = "NULL"
                Else
                    CodRutas1 = "" & detalles.Rows(i).Item("CODIGORUTA1") & ""
                End If

                Dim CodRutas2 As Object = detalles.Rows(i).Item("CODIGORUTA2")
                If IsDBNull(detalles.Rows(i).Item("CODIGORUTA2")) Then
                    CodRutas2 = "NULL"
                ElseIf CodRutas2 = "0" Then
                    CodRutas2 = "NULL"
                Else
                    CodRutas2 = "" & detalles.Rows(i).Item("CODIGORUTA2") & ""
                End If

                Dim CodProg As Object = detalles.Rows(i).Item("CODIGOPROGRAMA")
                If IsDBNull(detalles.Rows(i).Item("CODIGOPROGRAMA")) Then
                    CodProg = "NULL"
                ElseIf CodProg = "0" Then
                    CodProg = "NULL"
                Else
                    CodProg = "" & detalles.Rows(i).Item("CODIGOPROGRAMA") & ""
                End If

                Dim Diag11 As Object = detalles.Rows(i).Item("CODDIAGNOSTICO1")
                If IsDBNull(detalles.Rows(i).Item("CODDIAGNOSTICO1")) Then
                    Diag1 = "NULL"
                ElseIf Diag11 = "0" Then
                    Diag1 = "NULL"
                Else
                    Diag1 = "" & detalles.Rows(i).Item("CODDIAGNOSTICO1") & ""
                End If

                Dim Diag12 As Object = detalles.Rows(i).Item("CODDIAGNOSTICO2")
                If IsDBNull(detalles.Rows(i).Item("CODDIAGNOSTICO2")) Then
                    Diag2 = "NULL"
                ElseIf Diag12 = "0" Then
                    Diag2 = "NULL"
                Else
                    Diag2 = "" & detalles.Rows(i).Item("CODDIAGNOSTICO2") & ""
                End If

                Dim Diag13 As Object = detalles.Rows(i).Item("CODDIAGNOSTICO3")
                If IsDBNull(detalles.Rows(i).Item("CODDIAGNOSTICO3")) Then
                    Diag3 = "NULL"
                ElseIf Diag13 = "0" Then
                    Diag3 = "NULL"
                Else
                    Diag3 = "" & detalles.Rows(i).Item("CODDIAGNOSTICO3") & ""
                End If

                Dim CodDiscapacidadxy As Object = detalles.Rows(i).Item("CODDISCAPACIDAD")
                If IsDBNull(detalles.Rows(i).Item("CODDISCAPACIDAD")) Then
                    Dis = "NULL"
                ElseIf CodDiscapacidadxy = "0" Then
                    Dis = "NULL"
                ElseIf CodDiscapacidadxy = "" Then
                    Dis = "NULL"
                Else
                    Dis = "" & detalles.Rows(i).Item("CODDISCAPACIDAD") & ""
                End If
                ''''nuevo control'''''
                If IsDBNull(detalles.Rows(i).Item("FICHANUMERO")) Then
                    Plan = "NULL"
                Else
                    Plan = "" & detalles.Rows(i).Item("FICHANUMERO") & ""
                End If

                If IsDBNull(detalles.Rows(i).Item("REFRACCION")) Then
                    RefOptico = "NULL"
                Else
                    RefOptico = "" & detalles.Rows(i).Item("REFRACCION") & ""
                End If
                ''''''''fin nuevo control
                If IsDBNull(detalles.Rows(i).Item("HIPERTENSION")) OrElse detalles.Rows(i).Item("HIPERTENSION") = "" Then
                    Hipertension = "NULL"
                Else
                    Hipertension = "" & detalles.Rows(i).Item("HIPERTENSION") & ""
                End If
                If IsDBNull(detalles.Rows(i).Item("DIABETES")) OrElse detalles.Rows(i).Item("DIABETES") = "" Then
                    Diabetes = "NULL"
                Else
                    Diabetes = "" & detalles.Rows(i).Item("DIABETES") & ""
                End If

                If IsDBNull(detalles.Rows(i).Item("ATENCION")) OrElse detalles.Rows(i).Item("ATENCION") = "" Then
                    Atencion = "NULL"
                Else
                    Atencion = "" & detalles.Rows(i).Item("ATENCION") & ""
                End If

                NumCentro1 = "" & detalles.Rows(i).Item("CODESPECIALISTA")
                If IsDBNull(detalles.Rows(i).Item("CODESPECIALISTA")) Then
                    NumCentro1 = "NULL"
                ElseIf NumCentro1 = "0" Then
                    NumCentro1 = "NULL"
                Else
                    NumCentro1 = detalles.Rows(i).Item("CODESPECIALISTA")
                End If

                If IsDBNull(detalles.Rows(i).Item("CODCENTRO1")) Then
                    NumCentro = "NULL"
                ElseIf detalles.Rows(i).Item("CODCENTRO1") = "0" Then
                    NumCentro = "NULL"
                Else
                    NumCentro = detalles.Rows(i).Item("CODCENTRO1")
                End If

                Dim CodCiudadxy As Object = detalles.Rows(i).Item("CODCIUDAD")
                If IsDBNull(detalles.Rows(i).Item("CODCIUDAD")) Then
                    CodCiu = "NULL"
                ElseIf CodCiudadxy = "0" Then
                    CodCiu = "NULL"
                Else
                    CodCiu = "" & detalles.Rows(i).Item("CODCIUDAD") & ""
                End If

                Dim CodProce12 As Object = detalles.Rows(i).Item("CODPROCEDIMIENTOEXTRAMURO2")
                If IsDBNull(detalles.Rows(i).Item("CODPROCEDIMIENTOEXTRAMURO2")) Then
                    CodOrCatarata2 = "NULL"
                ElseIf CodProce12 = "0" Then
                    CodOrCatarata2 = "NULL"
                Else
                    CodOrCatarata2 = "" & detalles.Rows(i).Item("CODPROCEDIMIENTOEXTRAMURO2") & ""
                End If


                Dim CodProce11 As Object = detalles.Rows(i).Item("CODPROCEDIMIENTOEXTRAMURO1")
                If IsDBNull(detalles.Rows(i).Item("CODPROCEDIMIENTOEXTRAMURO1")) Then
                    CodOrCatarata1 = "NULL"
                ElseIf CodProce11 = "0" Then
                    CodOrCatarata1 = "NULL"
                Else
                    CodOrCatarata1 = "" & detalles.Rows(i).Item("CODPROCEDIMIENTOEXTRAMURO1") & ""
                End If

                If UCase("" & detalles.Rows(i).Item("INGRESO")) = "S" Then
                    ingreso1 = "s"
                ElseIf UCase("" & detalles.Rows(i).Item("INGRESO")) = "R" Then
                    ingreso1 = "R"
                End If
                If IsDBNull(detalles.Rows(i).Item("CONTROL")) OrElse detalles.Rows(i).Item("CONTROL") = "" Then
                    Control = "NULL"
                Else
                    Control = "'" & detalles.Rows(i).Item("CONTROL") & "'"
                End If

                sql = " INSERT INTO EXTRAMURODETALLE (CODEXTRAMURO, CODCLIENTEEXTRAMURO, " & vbCrLf &
                            " DESCRIPCIONCLIENTE, CODSEXO, CODPROCEDIMIENTOEXTRAMURO,NUMCEDULA, FECHANACIMIENTO, NUMTELEFONO, " & vbCrLf &
                            " FECHASERVICIO, CODCLIENTEMAESTRO, LINEANUMERO,CODESTUDIOPROCEDIMIENTO,CODORDENESTUDIO,CODINTERCONSULTAS," & vbCrLf &
                            " CODORDENESTUDIO2,CODORDENESTUDIO3,CODORDENESTUDIO4,CODORDENESTUDIO5,CODORDENESTUDIO6," & vbCrLf &
                            " CODINTERCONSULTAS2,CODESTUDIOPROCEDIMIENTO2,CODESTUDIOPROCEDIMIENTO3,CODESTUDIOPROCEDIMIENTO4," & vbCrLf &
                            " CODESTUDIOPROCEDIMIENTO5, " & vbCrLf &
                            " CODDIAGNOSTICO1, CODDIAGNOSTICO2, CODDIAGNOSTICO3,CODDISCAPACIDAD,[CONTROL],PLANQUIRURGICO," & vbCrLf &
                            " FICHANUMERO,REFRACCION,CODRETINA,CODOTRASCIRUGIAS,HIPERTENSION,DIABETES,INGRESO, ATENCION," & vbCrLf &
                            " CODESPECIALISTA,CODOTROSPROGRAMAS,CODCIUDAD,CODMEDICO,CODRUTA,CODCENTRO,CODRUTA2,CODRUTA3,CODMEDICO2,CODMEDICO3)" & vbCrLf &
                            " VALUES (" & codigo & ", " & codigoDetalle & ", " & vbCrLf &
                            " @DESCRIPCIONCLIENTE, " & vbCrLf &
                            " " & detalles.Rows(i).Item("CodSexo") & "," & CodProcedimientoCatarata & "," & vbCrLf &
                            "@NUMCEDULA, " & vbCrLf &
                            " @FECHANACIMIENTO, @NUMTELEFONO," & BeginTransCount & ", " & vbCrLf &
                            " " & CodigoCliente & ", " & i & "," & CodProceEtapa1 & "," & vbCrLf &
                            " " & CodOrdEtapa11 & "," & CodOrdEtapa22 & ", " & vbCrLf &
                            " " & CodOrdEtapa12 & "," & CodOrdEtapa13 & "," & CodOrdEtapa14 & "," & vbCrLf &
                            " " & CodOrdEtapa15 & "," & CodOrdEtapa21 & "," & vbCrLf &
                            " " & CodOrdEtapa23 & "," & vbCrLf &
                            " " & CodProceEtapa2 & "," & CodProceEtapa3 & "," & CodProceEtapa4 & "," & vbCrLf &
                            " " & CodProceEtapa5 & ", " & Diag1 & "," & Diag2 & "," & vbCrLf &
                            " " & Diag3 & "," & Dis & ",@CONTROL" & vbCrLf &
                            " ,@PLANQUIRURGICO,@FICHANUMERO," & vbCrLf &
                            "@REFRACCION," & CodOrCatarata1 & "," & CodOrCatarata2 & "," & vbCrLf &
                            "@HIPERTENSION,@DIABETES,@INGRESO," & vbCrLf &
                            "@ATENCION," & NumCentro1 & "," & NumCentro & "," & CodCiu & ", " & CodMed & ", " & CodRutas & ", " & CodProg & ", " & CodRutas1 & ", " & CodRutas2 & ", " & CodMed1 & ", " & CodMed2 & " ) "

                cmd.CommandTimeout = 999999999
                cmd.CommandText = sql
                cmd.Parameters.Clear()
                cmd.Parameters.AddWithValue("@DESCRIPCIONCLIENTE", "" & detalles.Rows(i).Item("DescripcionPaciente"))
                cmd.Parameters.AddWithValue("@NUMCEDULA", "" & detalles.Rows(i).Item("NumCedula"))
                cmd.Parameters.AddWithValue("@FECHANACIMIENTO", If(FecNac = "NULL", CObj(DBNull.Value), "" & detalles.Rows(i).Item("FecNac")))
                cmd.Parameters.AddWithValue("@NUMTELEFONO", "" & detalles.Rows(i).Item("Telef"))
                cmd.Parameters.AddWithValue("@CONTROL", If(Control = "NULL", CObj(DBNull.Value), "" & detalles.Rows(i).Item("CONTROL")))
                cmd.Parameters.AddWithValue("@PLANQUIRURGICO", "" & detalles.Rows(i).Item("PLANQUIRURGICO"))
                cmd.Parameters.AddWithValue("@FICHANUMERO", If(IsDBNull(detalles.Rows(i).Item("FICHANUMERO")), CObj(DBNull.Value), Plan))
                cmd.Parameters.AddWithValue("@REFRACCION", If(IsDBNull(detalles.Rows(i).Item("REFRACCION")), CObj(DBNull.Value), RefOptico))
                cmd.Parameters.AddWithValue("@HIPERTENSION", Hipertension)
                cmd.Parameters.AddWithValue("@DIABETES", Diabetes)
                cmd.Parameters.AddWithValue("@INGRESO", ingreso1)
                cmd.Parameters.AddWithValue("@ATENCION", Atencion)
                cmd.ExecuteNonQuery()
                cmd.Parameters.Clear()

                codigoDetalle = codigoDetalle + 1
            Next

            '**** DETALLE ****

            auditoria.InsertarMovimiento("ExtraMuro", funcion.Descripcion_Tabla("DESSUCURSAL", "SUCURSAL", "CODSUCURSAL", Codigo_Sucursal, Codigo_Empresa), "Planilla", numero & " ", "", 0, 0, fecha, Now.ToShortDateString, "TECNICO " & funcion.Descripcion_Tabla("DESMedico", "MEDICO", "CODMEDICO", CodTecnico, Codigo_Empresa) & "", "", detalles.Rows.Count, 0, 1, 0, Codigo_Usuario, Codigo_Empresa, cmd)

            myTrans.Commit()
            Return codigo
        Catch ex As Exception
            MsgBox(ex.ToString)
            Try
                myTrans.Rollback("InsertarExtraMuro")
            Catch ex2 As SqlException
                ' This catch block will handle any errors that may have occurred
                ' on the server that would cause a rollback to fail, such as
                ' a closed connection.
                MsgBox(ex2.ToString)

                If Not myTrans.Connection Is Nothing Then
                    Return 0
                End If

            End Try
            Return 0
        Finally

            ser.Cerrar(sqlc)
        End Try

    End Function
    Public Function Modificar(codExtraMuro As Long, ByVal codigo_tecnico As Long, ByVal codigo_usuario As Long, ByVal codigo_empresa As Long, ByVal codigo_sucursal As Long, ByVal numero As String, ByVal fecha As String, ByVal detalles As DataTable, ByVal cod_medico As String, ByVal codcentro As Long, CodCiudad As String, barrio As String, codigo_tecnico_viejo As Long, turno As String) As Boolean
        Dim NumCedula As String
        Dim codigo_cliente As String
        Dim CodCiudad1 As String = ""
        Dim FecNac As String = ""
        Dim Control As String = ""
        Dim BeginTransCount As Object = "NULL"
        ser.Abrir(sqlc)

        ' Begin a local transaction.
        myTrans = sqlc.BeginTransaction(IsolationLevel.ReadCommitted, "ModificarExtraMuro")

        ' Assign transaction object for a pending local transaction.
        cmd.Connection = sqlc
        cmd.Transaction = myTrans

        If cod_medico = "" Then cod_medico = "NULL"
        If cod_medico <> "NULL" AndAlso cod_medico = 0 Then cod_medico = "NULL" Else cod_medico = cod_medico
        If turno = "" Then turno = "NULL"
        If CodCiudad = 0 Then CodCiudad = "NULL" Else CodCiudad1 = CodCiudad
        Try

            'Iniciamos nuestro trançando
            sql = ""
            sql = ""
            sql = "DELETE FROM EXTRAMURODETALLE WHERE CODEXTRAMURO = " & codExtraMuro & " "
            cmd.CommandText = sql
            cmd.ExecuteNonQuery()

            sql = ""
            sql = "UPDATE EXTRAMURO SET CODTECNICO = NULL, " & _
                  " CODSUCURSAL = " & codigo_sucursal & ", " & _
                  " BARRIO = @BARRIO, " & vbCrLf & _
                  " CODMEDICO = " & cod_medico & ", " & _
                  "NUMEXTRAMURO = @NUMERO, " & vbCrLf & _
                  " FECHAEXTRAMURO = @FECHA, " & _
                  "CODCIUDAD = NULL, " & vbCrLf & _
                  " FECGRA = GETDATE(), CODCENTRO = NULL , CODRUTA = NULL" & vbCrLf & _
            " WHERE CODEXTRAMURO= " & codExtraMuro & ""
            cmd.CommandTimeout = 999999999
            cmd.CommandText = sql
            cmd.Parameters.Clear()
            cmd.Parameters.AddWithValue("@BARRIO", If(barrio, ""))
            cmd.Parameters.AddWithValue("@NUMERO", If(numero, ""))
            cmd.Parameters.AddWithValue("@FECHA", If(fecha, ""))
            cmd.ExecuteNonQuery()
            cmd.Parameters.Clear()

            Dim codigoDetalle As Long
            codigoDetalle = (funcion.Maximo("CODCLIENTEEXTRAMURO", "EXTRAMURODETALLE  WITH (NOLOCK)")) + 1

            '**** DETALLE ****

            sql = ""
            For i As Integer = 0 To detalles.Rows.Count - 1

                codigo_cliente = funcion.Descripcion_Tabla("CODCLIENTE", "CLIENTES", "NUMCEDULA", detalles.Rows(i).Item("NumCedula"), codigo_empresa)

                If codigo_cliente = "0" Then codigo_cliente = "null"

                Dim CodProceEtapa1, CodProceEtapa2, CodProceEtapa3, CodProceEtapa4, CodProceEtapa5 As String
                Dim CodOrdEtapa11, CodOrdEtapa12, CodOrdEtapa13, CodOrdEtapa14, CodOrdEtapa15 As String
                Dim CodOrdEtapa21, CodOrdEtapa22, CodOrdEtapa23 As String
                Dim CodProcedimientoCatarata As String
                Dim CodOrCatarata1, CodOrCatarata2 As String
                Dim Diag1, Diag2, Diag3, Dis As String
                Dim Plan, RefOptico, Hipertension, Diabetes, Atencion As String
                Dim NumCentro, NumCentro1, CodCiu As String
                Dim ingreso1 As String = ""


                If IsDBNull(detalles.Rows(i).Item("FecNac")) OrElse detalles.Rows(i).Item("FecNac") = "" Then
                    FecNac = "NULL"
                Else
                    FecNac = "'" & detalles.Rows(i).Item("FecNac") & "'"
                End If


                NumCedula = detalles.Rows(i).Item("NumCedula")

                Dim Pr4 As Object = detalles.Rows(i).Item("CodProcedimiento")
                If IsDBNull(detalles.Rows(i).Item("CodProcedimiento")) Then
                    CodProcedimientoCatarata = "NULL"
                ElseIf Pr4 = "0" Then
                    CodProcedimientoCatarata = "NULL"
                Else
                    CodProcedimientoCatarata = "" & detalles.Rows(i).Item("CodProcedimiento") & ""
                End If


                Dim Pr1 As Object = detalles.Rows(i).Item("CodProceEstudio")
                If IsDBNull(detalles.Rows(i).Item("CodProceEstudio")) Then
                    CodProceEtapa1 = "NULL"
                ElseIf Pr1 = "0" Then
                    CodProceEtapa1 = "NULL"
                Else
                    CodProceEtapa1 = "" & detalles.Rows(i).Item("CodProceEstudio") & ""
                End If

                Dim Pr2 As Object = detalles.Rows(i).Item("CodProceEstudio2")
                If IsDBNull(detalles.Rows(i).Item("CodProceEstudio2")) Then
                    CodProceEtapa2 = "NULL"
                ElseIf Pr2 = "0" Then
                    CodProceEtapa2 = "NULL"
                Else
                    CodProceEtapa2 = "" & detalles.Rows(i).Item("CodProceEstudio2") & ""
                End If

                Dim Pr3 As Object = detalles.Rows(i).Item("CodProceEstudio3")
                If IsDBNull(detalles.Rows(i).Item("CodProceEstudio3")) Then
                    CodProceEtapa3 = "NULL"
                ElseIf Pr3 = "0" Then
                    CodProceEtapa3 = "NULL"
                Else
                    CodProceEtapa3 = "" & detalles.Rows(i).Item("CodProceEstudio3") & ""
                End If

                Dim Pr5 As Object = detalles.Rows(i).Item("CodProceEstudio4")
                If IsDBNull(detalles.Rows(i).Item("CodProceEstudio4")) Then
                    CodProceEtapa4 = "NULL"
                ElseIf Pr5 = "0" Then
                    CodProceEtapa4 = "NULL"
                Else
                    CodProceEtapa4 = "" & detalles.Rows(i).Item("CodProceEstudio4") & ""
                End If

                Dim Pr6 As Object = detalles.Rows(i).Item("CodProceEstudio5")
                If IsDBNull(detalles.Rows(i).Item("CodProceEstudio5")) Then
                    CodProceEtapa5 = "NULL"
                ElseIf Pr6 = "0" Then
                    CodProceEtapa5 = "NULL"
                Else
                    CodProceEtapa5 = "" & detalles.Rows(i).Item("CodProceEstudio5") & ""
                End If

                Dim Cod11 As Object = detalles.Rows(i).Item("CodOrdenEstudio")
                If IsDBNull(detalles.Rows(i).Item("CodOrdenEstudio")) Then
                    CodOrdEtapa11 = "NULL"
                ElseIf Cod11 = "0" Then
                    CodOrdEtapa11 = "NULL"
                Else
                    CodOrdEtapa11 = "" & detalles.Rows(i).Item("CodOrdenEstudio") & ""
                End If

                Dim Cod12 As Object = detalles.Rows(i).Item("CodOrdenEstudio2")
                If IsDBNull(detalles.Rows(i).Item("CodOrdenEstudio2")) Then
                    CodOrdEtapa12 = "NULL"
                ElseIf Cod12 = "0" Then
                    CodOrdEtapa12 = "NULL"
                Else
                    CodOrdEtapa12 = "" & detalles.Rows(i).Item("CodOrdenEstudio2") & ""
                End If

                Dim Cod13 As Object = detalles.Rows(i).Item("CodOrdenEstudio3")
                If IsDBNull(detalles.Rows(i).Item("CodOrdenEstudio3")) Then
                    CodOrdEtapa13 = "NULL"
                ElseIf Cod13 = "0" Then
                    CodOrdEtapa13 = "NULL"
                Else
                    CodOrdEtapa13 = "" & detalles.Rows(i).Item("CodOrdenEstudio3") & ""
                End If

                Dim Cod14 As Object = detalles.Rows(i).Item("CodOrdenEstudio4")
                If IsDBNull(detalles.Rows(i).Item("CodOrdenEstudio4")) Then
                    CodOrdEtapa14 = "NULL"
                ElseIf Cod14 = "0" Then
                    CodOrdEtapa14 = "NULL"
                Else
                    CodOrdEtapa14 = "" & detalles.Rows(i).Item("CodOrdenEstudio4") & ""
                End If

                Dim Cod15 As Object = detalles.Rows(i).Item("CodOrdenEstudio5")
                If IsDBNull(detalles.Rows(i).Item("CodOrdenEstudio5")) Then
                    CodOrdEtapa15 = "NULL"
                ElseIf Cod15 = "0" Then
                    CodOrdEtapa15 = "NULL"
                Else
                    CodOrdEtapa15 = "" & detalles.Rows(i).Item("CodOrdenEstudio5") & ""
                End If

                Dim Cod16 As Object = detalles.Rows(i).Item("CodOrdenEstudio6")
                If IsDBNull(detalles.Rows(i).Item("CodOrdenEstudio6")) Then
                    CodOrdEtapa21 = "NULL"
                ElseIf Cod16 = "0" Then
                    CodOrdEtapa21 = "NULL"
                Else
                    CodOrdEtapa21 = "" & detalles.Rows(i).Item("CodOrdenEstudio6") & ""
                End If

                Dim Cod17 As Object = detalles.Rows(i).Item("CodInterConsultas")
                If IsDBNull(detalles.Rows(i).Item("CodInterConsultas")) Then
                    CodOrdEtapa22 = "NULL"
                ElseIf Cod17 = "0" Then
                    CodOrdEtapa22 = "NULL"
                Else
                    CodOrdEtapa22 = "" & detalles.Rows(i).Item("CodInterConsultas") & ""
                End If

                Dim Cod18 As Object = detalles.Rows(i).Item("CodInterConsultas2")
                If IsDBNull(detalles.Rows(i).Item("CodInterConsultas2")) Then
                    CodOrdEtapa23 = "NULL"
                ElseIf Cod18 = "0" Then
                    CodOrdEtapa23 = "NULL"
                Else
                    CodOrdEtapa23 = "" & detalles.Rows(i).Item("CodInterConsultas2") & ""
                End If

                Dim CodMed As Object = detalles.Rows(i).Item("CODIGOMEDICO")
                If IsDBNull(detalles.Rows(i).Item("CODIGOMEDICO")) Then
                    CodMed = "NULL"
                ElseIf CodMed = "0" Then
                    CodMed = "NULL"
                Else
                    CodMed = "" & detalles.Rows(i).Item("CODIGOMEDICO") & ""
                End If

                Dim CodMed1 As Object = detalles.Rows(i).Item("CODIGOMEDICO2")
                If IsDBNull(detalles.Rows(i).Item("CODIGOMEDICO2")) Then
                    CodMed1 = "NULL"
                ElseIf CodMed1 = "0" Then
                    CodMed1 = "NULL"
                Else
                    CodMed1 = "" & detalles.Rows(i).Item("CODIGOMEDICO2") & ""
                End If

                Dim CodMed2 As Object = detalles.Rows(i).Item("CODIGOMEDICO3")
                If IsDBNull(detalles.Rows(i).Item("CODIGOMEDICO3")) Then
                    CodMed2 = "NULL"
                ElseIf CodMed2 = "0" Then
                    CodMed2 = "NULL"
                Else
                    CodMed2 = "" & detalles.Rows(i).Item("CODIGOMEDICO3") & ""
                End If

                Dim CodRutas As Object = detalles.Rows(i).Item("CODIGORUTA")
                If IsDBNull(detalles.Rows(i).Item("CODIGORUTA")) Then
                    CodRutas = "NULL"
                ElseIf CodRutas = "0" Then
                    CodRutas = "NULL"
                Else
                    CodRutas = "" & detalles.Rows(i).Item("CODIGORUTA") & ""
                End If

                Dim CodRutas1 As Object = detalles.Rows(i).Item("CODIGORUTA1")
                If IsDBNull(detalles.Rows(i).Item("CODIGORUTA1")) Then
                    CodRutas1 = "NULL"
                ElseIf CodRutas1 = "0" Then
                    CodRutas1 = "NULL"
                Else
                    CodRutas1 = "" & detalles.Rows(i).Item("CODIGORUTA1") & ""
                End If

                Dim CodRutas2 As Object = detalles.Rows(i).Item("CODIGORUTA2")
                If IsDBNull(detalles.Rows(i).Item("CODIGORUTA2")) Then
                    CodRutas2 = "NULL"
                ElseIf CodRutas2 = "0" Then
                    CodRutas2 = "NULL"
                Else
                    CodRutas2 = "" & detalles.Rows(i).Item("CODIGORUTA2") & ""
                End If

                Dim CodProg As Object = detalles.Rows(i).Item("CODIGOPROGRAMA")
                If IsDBNull(detalles.Rows(i).Item("CODIGOPROGRAMA")) Then
                    CodProg = "NULL"
                ElseIf CodProg = "0" Then
                    CodProg = "NULL"
                Else
                    CodProg = "" & detalles.Rows(i).Item("CODIGOPROGRAMA") & ""
                End If

                Dim Diag11 As Object = detalles.Rows(i).Item("CODDIAGNOSTICO1")
                If IsDBNull(detalles.Rows(i).Item("CODDIAGNOSTICO1")) Then
                    Diag1 = "NULL"
                ElseIf Diag11 = "0" Then
                    Diag1 = "NULL"
                Else
                    Diag1 = "" & detalles.Rows(i).Item("CODDIAGNOSTICO1") & ""
                End If

                Dim Diag12 As Object = detalles.Rows(i).Item("CODDIAGNOSTICO2")
                If IsDBNull(detalles.Rows(i).Item("CODDIAGNOSTICO2")) Then
                    Diag2 = "NULL"
                ElseIf Diag12 = "0" Then
                    Diag2 = "NULL"
                Else
                    Diag2 = "" & detalles.Rows(i).Item("CODDIAGNOSTICO2") & ""
                End If

                Dim Diag13 As Object = detalles.Rows(i).Item("CODDIAGNOSTICO3")
                If IsDBNull(detalles.Rows(i).Item("CODDIAGNOSTICO3")) Then
                    Diag3 = "NULL"
                ElseIf Diag13 = "0" Then
                    Diag3 = "NULL"
                Else
                    Diag3 = "" & detalles.Rows(i).Item("CODDIAGNOSTICO3") & ""
                End If

                Dim CodDiscapacidadxy As Object = detalles.Rows(i).Item("CODDISCAPACIDAD")
                If IsDBNull(detalles.Rows(i).Item("CODDISCAPACIDAD")) Then
                    Dis = "NULL"
                ElseIf CodDiscapacidadxy = "0" Then
                    Dis = "NULL"
                ElseIf CodDiscapacidadxy = "" Then
                    Dis = "NULL"
                Else
                    Dis = "" & detalles.Rows(i).Item("CODDISCAPACIDAD") & ""
                End If
                ''''nuevo control'''''
                If IsDBNull(detalles.Rows(i).Item("FICHANUMERO")) Then
                    Plan = "NULL"
                Else
                    Plan = "" & detalles.Rows(i).Item("FICHANUMERO") & ""
                End If

                If IsDBNull(detalles.Rows(i).Item("REFRACCION")) Then
                    RefOptico = "NULL"
                Else
                    RefOptico = "" & detalles.Rows(i).Item("REFRACCION") & ""
                End If
                ''''''''fin nuevo control
                If IsDBNull(detalles.Rows(i).Item("HIPERTENSION")) OrElse detalles.Rows(i).Item("HIPERTENSION") = "" Then
                    Hipertension = "NULL"
                Else
                    Hipertension = "" & detalles.Rows(i).Item("HIPERTENSION") & ""
                End If
                If IsDBNull(detalles.Rows(i).Item("DIABETES")) OrElse detalles.Rows(i).Item("DIABETES") = "" Then
                    Diabetes = "NULL"
                Else
                    Diabetes = "" & detalles.Rows(i).Item("DIABETES") & ""
                End If

                If IsDBNull(detalles.Rows(i).Item("ATENCION")) OrElse detalles.Rows(i).Item("ATENCION") = "" Then
                    Atencion = "NULL"
                Else
                    Atencion = "" & detalles.Rows(i).Item("ATENCION") & ""
                End If

                NumCentro1 = "" & detalles.Rows(i).Item("CODESPECIALISTA")
                If IsDBNull(detalles.Rows(i).Item("CODESPECIALISTA")) Then
                    NumCentro1 = "NULL"
                ElseIf NumCentro1 = "0" Then
                    NumCentro1 = "NULL"
                Else
                    NumCentro1 = detalles.Rows(i).Item("CODESPECIALISTA")
                End If

                If IsDBNull(detalles.Rows(i).Item("CODCENTRO1")) Then
                    NumCentro = "NULL"
                ElseIf detalles.Rows(i).Item("CODCENTRO1") = "0" Then
                    NumCentro = "NULL"
                Else
                    NumCentro = detalles.Rows(i).Item("CODCENTRO1")

                End If

                Dim CodCiudadxy As Object = detalles.Rows(i).Item("CODCIUDAD")
                If IsDBNull(detalles.Rows(i).Item("CODCIUDAD")) Then
                    CodCiu = "NULL"
                ElseIf CodCiudadxy = "0" Then
                    CodCiu = "NULL"
                Else
                    CodCiu = "" & detalles.Rows(i).Item("CODCIUDAD") & ""
                End If

                Dim CodProce12 As Object = detalles.Rows(i).Item("CODPROCEDIMIENTOEXTRAMURO2")
                If IsDBNull(detalles.Rows(i).Item("CODPROCEDIMIENTOEXTRAMURO2")) Then
                    CodOrCatarata2 = "NULL"
                ElseIf CodProce12 = "0" Then
                    CodOrCatarata2 = "NULL"
                Else
                    CodOrCatarata2 = "" & detalles.Rows(i).Item("CODPROCEDIMIENTOEXTRAMURO2") & ""
                End If


                Dim CodProce11 As Object = detalles.Rows(i).Item("CODPROCEDIMIENTOEXTRAMURO1")
                If IsDBNull(detalles.Rows(i).Item("CODPROCEDIMIENTOEXTRAMURO1")) Then
                    CodOrCatarata1 = "NULL"
                ElseIf CodProce11 = "0" Then
                    CodOrCatarata1 = "NULL"
                Else
                    CodOrCatarata1 = "" & detalles.Rows(i).Item("CODPROCEDIMIENTOEXTRAMURO1") & ""
                End If

                If UCase("" & detalles.Rows(i).Item("INGRESO")) = "S" Then
                    ingreso1 = "s"
                ElseIf UCase("" & detalles.Rows(i).Item("INGRESO")) = "R" Then
                    ingreso1 = "R"
                End If
                If IsDBNull(detalles.Rows(i).Item("CONTROL")) OrElse detalles.Rows(i).Item("CONTROL") = "" Then
                    Control = "NULL"
                Else
                    Control = "'" & detalles.Rows(i).Item("CONTROL") & "'"
                End If

                sql = " INSERT INTO EXTRAMURODETALLE (CODEXTRAMURO, CODCLIENTEEXTRAMURO, " & vbCrLf &
                            " DESCRIPCIONCLIENTE, CODSEXO, CODPROCEDIMIENTOEXTRAMURO,NUMCEDULA, FECHANACIMIENTO, NUMTELEFONO, " & vbCrLf &
                            " FECHASERVICIO, CODCLIENTEMAESTRO, LINEANUMERO,CODESTUDIOPROCEDIMIENTO,CODORDENESTUDIO,CODINTERCONSULTAS," & vbCrLf &
                            " CODORDENESTUDIO2,CODORDENESTUDIO3,CODORDENESTUDIO4,CODORDENESTUDIO5,CODORDENESTUDIO6," & vbCrLf &
                            " CODINTERCONSULTAS2,CODESTUDIOPROCEDIMIENTO2,CODESTUDIOPROCEDIMIENTO3,CODESTUDIOPROCEDIMIENTO4," & vbCrLf &
                            " CODESTUDIOPROCEDIMIENTO5, " & vbCrLf &
                            " CODDIAGNOSTICO1, CODDIAGNOSTICO2, CODDIAGNOSTICO3,CODDISCAPACIDAD,[CONTROL],PLANQUIRURGICO," & vbCrLf &
                            " FICHANUMERO,REFRACCION,CODRETINA,CODOTRASCIRUGIAS,HIPERTENSION,DIABETES,INGRESO, ATENCION," & vbCrLf &
                            " CODESPECIALISTA,CODOTROSPROGRAMAS,CODCIUDAD,CODMEDICO,CODRUTA,CODCENTRO,CODRUTA2,CODRUTA3,CODMEDICO2,CODMEDICO3)" & vbCrLf &
                            " VALUES (" & codExtraMuro & ", " & codigoDetalle & ", " & vbCrLf &
                            " @DESCRIPCIONCLIENTE, " & vbCrLf &
                            " " & detalles.Rows(i).Item("CodSexo") & "," & CodProcedimientoCatarata & "," & vbCrLf &
                            "@NUMCEDULA, " & vbCrLf &
                            " @FECHANACIMIENTO, @NUMTELEFONO," & BeginTransCount & ", " & vbCrLf &
                            " " & codigo_cliente & ", " & i & "," & CodProceEtapa1 & "," & vbCrLf &
                            " " & CodOrdEtapa11 & "," & CodOrdEtapa22 & ", " & vbCrLf &
                            " " & CodOrdEtapa12 & "," & CodOrdEtapa13 & "," & CodOrdEtapa14 & "," & vbCrLf &
                            " " & CodOrdEtapa15 & "," & CodOrdEtapa21 & "," & vbCrLf &
                            " " & CodOrdEtapa23 & "," & vbCrLf &
                            " " & CodProceEtapa2 & "," & CodProceEtapa3 & "," & CodProceEtapa4 & "," & vbCrLf &
                            " " & CodProceEtapa5 & ", " & Diag1 & "," & Diag2 & "," & vbCrLf &
                            " " & Diag3 & "," & Dis & ",@CONTROL" & vbCrLf &
                            " ,@PLANQUIRURGICO,@FICHANUMERO," & vbCrLf &
                            "@REFRACCION," & CodOrCatarata1 & "," & CodOrCatarata2 & "," & vbCrLf &
                            "@HIPERTENSION,@DIABETES,@INGRESO," & vbCrLf &
                            "@ATENCION," & NumCentro1 & "," & NumCentro & "," & CodCiu & ", " & CodMed & ", " & CodRutas & ", " & CodProg & ", " & CodRutas1 & ", " & CodRutas2 & ", " & CodMed1 & ", " & CodMed2 & " ) "

                cmd.CommandTimeout = 999999999
                cmd.CommandText = sql
                cmd.Parameters.Clear()
                cmd.Parameters.AddWithValue("@DESCRIPCIONCLIENTE", "" & detalles.Rows(i).Item("DescripcionPaciente"))
                cmd.Parameters.AddWithValue("@NUMCEDULA", "" & detalles.Rows(i).Item("NumCedula"))
                cmd.Parameters.AddWithValue("@FECHANACIMIENTO", If(FecNac = "NULL", CObj(DBNull.Value), "" & detalles.Rows(i).Item("FecNac")))
                cmd.Parameters.AddWithValue("@NUMTELEFONO", "" & detalles.Rows(i).Item("Telef"))
                cmd.Parameters.AddWithValue("@CONTROL", If(Control = "NULL", CObj(DBNull.Value), "" & detalles.Rows(i).Item("CONTROL")))
                cmd.Parameters.AddWithValue("@PLANQUIRURGICO", "" & detalles.Rows(i).Item("PLANQUIRURGICO"))
                cmd.Parameters.AddWithValue("@FICHANUMERO", If(IsDBNull(detalles.Rows(i).Item("FICHANUMERO")), CObj(DBNull.Value), Plan))
                cmd.Parameters.AddWithValue("@REFRACCION", If(IsDBNull(detalles.Rows(i).Item("REFRACCION")), CObj(DBNull.Value), RefOptico))
                cmd.Parameters.AddWithValue("@HIPERTENSION", Hipertension)
                cmd.Parameters.AddWithValue("@DIABETES", Diabetes)
                cmd.Parameters.AddWithValue("@INGRESO", ingreso1)
                cmd.Parameters.AddWithValue("@ATENCION", Atencion)
                cmd.ExecuteNonQuery()
                cmd.Parameters.Clear()

                codigoDetalle = codigoDetalle + 1
            Next

            '**** DETALLE ****

            auditoria.InsertarMovimiento("ExtraMuro", funcion.Descripcion_Tabla("DESSUCURSAL", "SUCURSAL", "CODSUCURSAL", codigo_sucursal, codigo_empresa), "Planilla", numero & " ", "", 0, 0, fecha, Now.ToShortDateString, "TECNICO " & funcion.Descripcion_Tabla("DESMedico", "MEDICO", "CODMEDICO", codigo_tecnico, codigo_empresa) & "", "", detalles.Rows.Count, 0, 1, 0, codigo_usuario, codigo_empresa, cmd)

            myTrans.Commit()
            Return True
        Catch ex As Exception
            MsgBox(ex.ToString & NumCedula)
            Try
                myTrans.Rollback("ModificarExtraMuro")
            Catch ex2 As SqlException
                ' This catch block will handle any errors that may have occurred
                ' on the server that would cause a rollback to fail, such as
                ' a closed connection.
                MsgBox(ex2.ToString & NumCedula)

                If Not myTrans.Connection Is Nothing Then
                    Return False
                End If

            End Try
            Return False
        Finally
            ser.Cerrar(sqlc)
        End Try
    End Function
    Public Function Eliminar(codExtraMuro As Long, ByVal codigoSucursal As Long, ByVal detalles As DataTable, ByVal codEmpresa As Long, ByVal codTecnico As Long, ByVal fecha As String, ByVal codMedico As Long, ByVal codigoUsuario As Long, ByVal numero As String) As Boolean

        ser.Abrir(sqlc)

        ' Begin a local transaction.
        myTrans = sqlc.BeginTransaction(IsolationLevel.ReadCommitted, "EliminarAjustes")

        ' Assign transaction object for a pending local transaction.
        cmd.Connection = sqlc
        cmd.Transaction = myTrans

        Try
            'Iniciamos nuestro trançando
            sql = ""
            sql = "DELETE FROM EXTRAMURODETALLE WHERE CODEXTRAMURO = " & codExtraMuro & ""
            cmd.CommandText = sql
            cmd.ExecuteNonQuery()

            sql = ""
            sql = "DELETE FROM ExtraMuro WHERE CODEXTRAMURO = " & codExtraMuro & ""
            cmd.CommandText = sql
            cmd.ExecuteNonQuery()

            auditoria.InsertarMovimiento("ExtraMuro", funcion.Descripcion_Tabla("DESSUCURSAL", "SUCURSAL", "CODSUCURSAL", codigoSucursal, codEmpresa), "Planilla", numero & " ", "", 0, 0, fecha, Now.ToShortDateString, "TECNICO " & funcion.Descripcion_Tabla("DESMedico", "MEDICO", "CODMEDICO", codTecnico, codEmpresa) & "", "", detalles.Rows.Count, 0, 0, 1, codigoUsuario, codEmpresa, cmd)

            myTrans.Commit()
            Return True
        Catch ex As Exception
            Try
                myTrans.Rollback("EliminarAjustes")
            Catch ex2 As SqlException
                ' This catch block will handle any errors that may have occurred
                ' on the server that would cause a rollback to fail, such as
                ' a closed connection.
                If Not myTrans.Connection Is Nothing Then
                    Return False
                End If

            End Try
            Return False
        Finally
            ser.Cerrar(sqlc)
        End Try

    End Function

    Public Function EliminarTodo(ByVal CodSucursal As Long, ByVal codProducto As Long, ByVal codcliente As Long, ByVal codigo_usuario As Long, ByVal Codigo_Empresa As Long) As Boolean

        ser.Abrir(sqlc)

        ' Begin a local transaction.
        myTrans = sqlc.BeginTransaction(IsolationLevel.ReadCommitted, "EliminarTodosPrecios")

        ' Assign transaction object for a pending local transaction.
        cmd.Connection = sqlc
        cmd.Transaction = myTrans

        Try
            ''Elimina la Ficha
            sql = ""
            sql = "DELETE FROM APOYOSOCIAL WHERE CODSUCURSAL = " & CodSucursal & " AND CODPRODUCTO = " & codProducto & " AND CODCLIENTE = " & codcliente
            cmd.CommandText = sql
            cmd.ExecuteNonQuery()

            myTrans.Commit()
            Return True
        Catch ex As Exception
            Try
                myTrans.Rollback("EliminarTodosPrecios")
            Catch ex2 As SqlException
                ' This catch block will handle any errors that may have occurred
                ' on the server that would cause a rollback to fail, such as
                ' a closed connection.
                If Not myTrans.Connection Is Nothing Then
                    Return False
                End If

            End Try
            Return False
        Finally
            ser.Cerrar(sqlc)
        End Try

    End Function
    Public Function CargarDescuento(ByVal codCliente As Long, ByVal codproducto As Long, ByVal canDecimales As Integer, ByVal fecha As String, ByVal empcodigo As Long) As DataTable

        dt.Rows.Clear()
        ser.Abrir(sqlc)
        sql = ""
        sql = "SELECT AP.CODCLIENTE AS CODCLIENTE, CL.NUMCLIENTE AS NUMCLIENTE, " & vbCrLf &
                     " RTRIM(CL.NOMBRE) + ', ' + RTRIM(CL.APELLIDO) AS DESCLIENTE, AP.CODPROVEEDOR AS CODPROVEEDOR, " & vbCrLf &
                     " PV.NUMPROVEEDOR AS NUMPROVEEDOR, (RTRIM(PV.APELLIDO) + ', ' + RTRIM(PV.NOMBRE)) AS DESPROVEEDOR, " & vbCrLf &
                     " P.CODPRODUCTO AS CODPRODUCTO, P.CODIGOBARRA AS CODIGOBARRA, P.DESPRODUCTO AS DESPRODUCTO, " & vbCrLf &
                     " ISNULL(AP.CODVENTA, 0) AS CODVENTA, " & vbCrLf &
                     " ISNULL(V.NUMVENTA, '') AS NUMVENTA, AP.CODMONEDA, M.NUMMONEDA, " & vbCrLf &
                     " M.DESMONEDA, AP.CODSUCURSAL, S.NUMSUCURSAL, S.DESSUCURSAL, " & vbCrLf &
                     " ISNULL((CONVERT(VARCHAR(10),AP.FECHA,103)),'') AS FECHA, AP.MONTO AS MONTO, " & vbCrLf &
                     " PR.PRECIOVENTA AS PRECIOVENTA " & vbCrLf &
                     " FROM APOYOSOCIAL AP " & vbCrLf &
                     " INNER JOIN CLIENTES CL ON CL.CODCLIENTE = AP.CODCLIENTE " & vbCrLf &
                     " INNER JOIN PROVEEDOR PV ON PV.CODPROVEEDOR = AP.CODPROVEEDOR " & vbCrLf &
                     " INNER JOIN PRODUCTOS P ON P.CODPRODUCTO = AP.CODPRODUCTO " & vbCrLf &
                     " LEFT OUTER JOIN VENTAS V ON V.CODVENTA = AP.CODVENTA " & vbCrLf &
                     " INNER JOIN MONEDA M ON M.CODMONEDA = AP.CODMONEDA " & vbCrLf &
                     " INNER JOIN SUCURSAL S ON S.CODSUCURSAL = AP.CODSUCURSAL " & vbCrLf &
                     " LEFT OUTER JOIN PRECIO PR ON PR.CODPRODUCTO = AP.CODPRODUCTO WHERE AP.CODCLIENTE = " & codCliente & " AND AP.CODPRODUCTO = " & codproducto & " AND AP.FECHA = @FECHA "

        Try

            cmd.Connection = sqlc
            cmd.CommandText = sql
            cmd.Parameters.Clear()
            cmd.Parameters.AddWithValue("@FECHA", If(fecha, ""))
            da = New SqlDataAdapter(cmd)
            da.Fill(dt)
            cmd.Parameters.Clear()

        Catch ex As Exception
            MsgBox(ex.ToString)
        Finally
            ser.Cerrar(sqlc)
        End Try
        Return dt
    End Function
    Public Function ExisteDetalleDescuento(ByVal Codigo_Producto As String, ByVal Codigo_Sucursal As Long, ByVal Codigo_Empresa As Long, ByVal CodCliente As Long, ByVal Codigo_Moneda As Long, ByVal CodProveedor As Long) As Boolean

        ser.Abrir(sqlc)

        sql = ""
        sql = "select case " & vbCrLf & _
              "when (SELECT count(*) as cantidad FROM APOYOSOCIAL where codempresa = " & Codigo_Empresa & " and CODPRODUCTO = @CODPRODUCTO and codsucursal = " & Codigo_Sucursal & " and codcliente = " & CodCliente & " and codmoneda = " & Codigo_Moneda & " and codproveedor = " & CodProveedor & " ) <= 0  then 'False' " & vbCrLf & _
              "when (SELECT count(*) as cantidad FROM APOYOSOCIAL where codempresa = " & Codigo_Empresa & " and CODPRODUCTO = @CODPRODUCTO and codsucursal = " & Codigo_Sucursal & " and codcliente = " & CodCliente & "  and codmoneda = " & Codigo_Moneda & " and codproveedor = " & CodProveedor & " ) > 0  then 'True' " & vbCrLf & _
              "end as Existe "

        Try
            cmd.CommandText = sql
            cmd.Connection = sqlc
            cmd.Parameters.Clear()
            cmd.Parameters.AddWithValue("@CODPRODUCTO", If(Codigo_Producto, ""))
            dr = cmd.ExecuteReader
            cmd.Parameters.Clear()

            Try

                dr.Read()
                If dr.Item("Existe") = "True" Then Return True Else Return False

            Catch ex As Exception

            Finally
                dr.Close()
                ser.Cerrar(sqlc)
            End Try
        Finally

        End Try

    End Function

    Public Function Producto_Precio(ByVal codigo_de_producto As Long, ByVal codigo_empresa As Long, ByVal codigo_sucursal As Long) As DataSet

        sqlc = New SqlConnection
        sqlc = ser.Abrir()

        da = New SqlDataAdapter
        sql = ""
        sql = "DECLARE @empre numeric(9), @sucu numeric(9) " & vbCrLf & _
              "set @empre = " & codigo_empresa & " set @sucu = " & codigo_sucursal & " " & vbCrLf & _
              "SELECT PR.CODPRODUCTO, PR.CODLISTA, PR.CODPRIORIDAD, PR.CODMONEDA, " & vbCrLf & _
              "ISNULL(PR.CODLISTA,0) AS CODLISTA, " & vbCrLf & _
              "ISNULL(PR.PRECIOVENTA,0) AS PRECIOVENTA, PR.CODSUCURSAL FROM PRECIO PR " & vbCrLf & _
              "WHERE PR.CODPRODUCTO = " & codigo_de_producto & " AND PR.CODEMPRESA = @EMPRE " & vbCrLf & _
              "AND PR.CODSUCURSAL = @SUCU "

        Try
            da = New SqlDataAdapter(sql, sqlc)
            ds = New DataSet()
            da.Fill(ds)
            ser.Cerrar(sqlc)
            Return ds
        Catch ex As Exception
            MsgBox(ex.ToString)
        Finally

        End Try

    End Function

    Public Function Productos_Datos(ByVal codigo_de_producto As Long, ByVal codigo_empresa As Long, ByVal codigo_sucursal As Long, ByVal codigo_tipolista As Long, ByVal codigo_moneda As Long) As DataSet

        sqlc = New SqlConnection
        da = New SqlDataAdapter

        sqlc = ser.Abrir()

        sql = ""
        sql = "DECLARE @EMPRE NUMERIC(9), @SUCU NUMERIC(9), @TIPOLI NUMERIC(9), @MONEDAVENTA NUMERIC(9) " & vbCrLf & _
              "SET @EMPRE = " & codigo_empresa & " SET @SUCU = " & codigo_sucursal & " " & vbCrLf & _
              "SET @TIPOLI = " & codigo_tipolista & " SET @MONEDAVENTA = " & codigo_moneda & " " & vbCrLf & _
              "SELECT P.ACTUALIZARSTOCK AS ACTUALIZARSTOCK, P.CODPRODUCTO, RTRIM(P.DESPRODUCTO) AS DESPRODUCTO, " & vbCrLf & _
              "P.CODFAMILIA, P.CODLINEA, P.CODRUBRO, " & vbCrLf & _
              "P.CODIVA, P.CODMEDIDA, P.CODMONEDA, P.CODESTADOPRODUCTO, ISNULL(P.CUENTAMERCADERIA,0)AS CODCUENTAMERCADERIA , " & vbCrLf & _
              "ISNULL(P.CUENTAVENTA,0) AS CODCUENTAVENTA, ISNULL(P.CUENTACOSTO,0) AS CODCUENTACOSTO, " & vbCrLf & _
              "RTRIM(P.CODIGOBARRA) AS CODIGOBARRA, P.COSTOANTERIOR, ISNULL(P.STOCKMINIMO,0) AS STOCKMINIMO, " & vbCrLf & _
              "ISNULL(P.STOCKMAXIMO,0) AS STOCKMAXIMO , P.FECHAINGRESO, ISNULL(RTRIM(P.CODIGOORIGINAL),'') AS CODIGOORIGINAL, " & vbCrLf & _
              "ISNULL(P.PORCENCOMI,0) AS PORCENCOMI, ISNULL(P.ULTIMOCOSTO,0) AS ULTIMOCOSTO, P.PRODUCTOACTIVO, ISNULL(P.COSTOPP,0) AS COSTOPP, " & vbCrLf & _
              "ISNULL(TL.CODLISTA,0) AS CODLISTA, ISNULL(RTRIM(TL.NUMLISTA),'') AS NUMLISTA, ISNULL(RTRIM(TL.DESLISTA),'') DESLISTA, " & vbCrLf & _
              "ISNULL(RTRIM(CAST((SELECT RTRIM(F.NUMFAMILIA) AS NUMFAMILIA FROM FAMILIA F WHERE P.CODFAMILIA = F.CODFAMILIA AND F.CODEMPRESA = @EMPRE) AS VARCHAR(40))),'') AS NUMFAMILIA, " & vbCrLf & _
              "ISNULL(RTRIM(CAST((SELECT RTRIM(F.DESFAMILIA) AS DESFAMILIA FROM FAMILIA F WHERE P.CODFAMILIA = F.CODFAMILIA AND F.CODEMPRESA = @EMPRE) AS VARCHAR(40))),'') AS DESFAMILIA, " & vbCrLf & _
              "ISNULL(RTRIM(CAST((SELECT RTRIM(L.NUMLINEA) AS NUMLINEA FROM LINEA L WHERE P.CODLINEA = L.CODLINEA AND L.CODEMPRESA = @EMPRE) AS VARCHAR(40))),'') AS NUMLINEA, " & vbCrLf & _
              "ISNULL(RTRIM(CAST((SELECT RTRIM(L.DESLINEA) AS DESLINEA FROM LINEA L WHERE P.CODLINEA = L.CODLINEA AND L.CODEMPRESA = @EMPRE) AS VARCHAR(40))),'') AS DESLINEA, " & vbCrLf & _
              "ISNULL(RTRIM(CAST((SELECT RTRIM(R.NUMRUBRO) AS NUMRUBRO FROM RUBRO R WHERE P.CODRUBRO = R.CODRUBRO AND R.CODEMPRESA = @EMPRE) AS VARCHAR(40))),'') AS NUMRUBRO, " & vbCrLf & _
              "ISNULL(RTRIM(CAST((SELECT RTRIM(R.DESRUBRO) AS DESRUBRO FROM RUBRO R WHERE P.CODRUBRO = R.CODRUBRO AND R.CODEMPRESA = @EMPRE) AS VARCHAR(40))),'') AS DESRUBRO, " & vbCrLf & _
              "ISNULL(RTRIM(CAST((SELECT RTRIM(I.NUMIVA) AS NUMIVA FROM IVA I WHERE P.CODIVA = I.CODIVA AND I.CODEMPRESA = @EMPRE) AS VARCHAR(40))),'') AS NUMIVA, " & vbCrLf & _
              "ISNULL(RTRIM(CAST((SELECT RTRIM(I.DESIVA) AS DESIVA FROM IVA I WHERE P.CODIVA = I.CODIVA AND I.CODEMPRESA = @EMPRE) AS VARCHAR(40))),'') AS DESIVA, " & vbCrLf & _
              "ISNULL((SELECT ISNULL(I.PORCENTAJEIVA,0) AS PORCENTAJEIVA FROM IVA I WHERE P.CODIVA = I.CODIVA AND I.CODEMPRESA = @EMPRE),0) AS PORCENTAJEIVA, " & vbCrLf & _
              "ISNULL((SELECT ISNULL(I.COHEFICIENTE,0) AS COHEFICIENTEIVA FROM IVA I WHERE P.CODIVA = I.CODIVA AND I.CODEMPRESA = @EMPRE),0) AS COHEFICIENTEIVA, " & vbCrLf & _
              "ISNULL(RTRIM(CAST((SELECT RTRIM(M.NUMMONEDA) AS NUMMONEDA FROM MONEDA M WHERE P.CODMONEDA = M.CODMONEDA AND M.CODEMPRESA = @EMPRE) AS VARCHAR(40))),'') AS NUMMONEDA, " & vbCrLf & _
              "ISNULL(RTRIM(CAST((SELECT RTRIM(M.DESMONEDA) AS DESMONEDA FROM MONEDA M WHERE P.CODMONEDA = M.CODMONEDA AND M.CODEMPRESA = @EMPRE) AS VARCHAR(40))),'') AS DESMONEDA, " & vbCrLf & _
              "ISNULL(RTRIM(CAST((SELECT RTRIM(U.NUMMEDIDA) AS NUMMEDIDA FROM UNIDADMEDIDA U WHERE P.CODMEDIDA = U.CODMEDIDA AND U.CODEMPRESA = @EMPRE) AS VARCHAR(40))),'') AS NUMMEDIDA, " & vbCrLf & _
              "ISNULL(RTRIM(CAST((SELECT RTRIM(U.DESMEDIDA) AS DESMEDIDA FROM UNIDADMEDIDA U WHERE P.CODMEDIDA = U.CODMEDIDA AND U.CODEMPRESA = @EMPRE) AS VARCHAR(40))),'') AS DESMEDIDA, " & vbCrLf & _
              "ISNULL(RTRIM(CAST((SELECT RTRIM(E.NUMESTADOPRODUCTO) AS NUMESTADPRODUCTO FROM ESTADOPRODUCTO E WHERE P.CODESTADOPRODUCTO = E.CODESTADOPRODUCTO AND E.CODEMPRESA = @EMPRE) AS VARCHAR(40))),'') AS NUMESTADOPRODUCTO, " & vbCrLf & _
              "ISNULL(RTRIM(CAST((SELECT RTRIM(E.DESESTADOPRODUCTO) AS DESESTADPRODUCTO FROM ESTADOPRODUCTO E WHERE P.CODESTADOPRODUCTO = E.CODESTADOPRODUCTO AND E.CODEMPRESA = @EMPRE) AS VARCHAR(40))),'') AS DESESTADOPRODUCTO, " & vbCrLf & _
              "ISNULL(RTRIM(CAST((SELECT RTRIM(D.NUMDESCUENTO) AS NUMDESCUENTO FROM DESCUENTOPRODUCTO D WHERE P.CODDESCUENTO = D.CODDESCUENTO AND D.CODEMPRESA = @EMPRE) AS VARCHAR(40))),'') AS NUMDESCUENTO, " & vbCrLf & _
              "ISNULL((SELECT ISNULL(D.PORCENTAJEDESCUENTO,0) AS PORCENTAJEDESCUENTO FROM DESCUENTOPRODUCTO D WHERE P.CODDESCUENTO = D.CODDESCUENTO AND D.CODEMPRESA = @EMPRE),0) AS PORCENTAJEDESCUENTO, " & vbCrLf & _
              "ISNULL(RTRIM(CAST((SELECT RTRIM(PLA.NUMPLANCUENTA) AS CUENTA1 FROM PLANCUENTAS PLA WHERE P.CUENTAMERCADERIA = PLA.CODPLANCUENTA AND PLA.CODEMPRESA = @EMPRE) AS VARCHAR(40))),'') AS NUMCTAMER, " & vbCrLf & _
              "ISNULL(RTRIM(CAST((SELECT RTRIM(PLA.DESPLANCUENTA) AS DESCUENTA1 FROM PLANCUENTAS PLA WHERE P.CUENTAMERCADERIA = PLA.CODPLANCUENTA AND PLA.CODEMPRESA = @EMPRE) AS VARCHAR(40))),'') AS DESCTAMER, " & vbCrLf & _
              "ISNULL(RTRIM(CAST((SELECT RTRIM(PLA.NUMPLANCUENTA) AS CUENTA2 FROM PLANCUENTAS PLA WHERE P.CUENTAVENTA = PLA.CODPLANCUENTA AND PLA.CODEMPRESA = @EMPRE) AS VARCHAR(40))),'') AS NUMCTAVTA, " & vbCrLf & _
              "ISNULL(RTRIM(CAST((SELECT RTRIM(PLA.DESPLANCUENTA) AS DESCUENTA2 FROM PLANCUENTAS PLA WHERE P.CUENTAVENTA = PLA.CODPLANCUENTA AND PLA.CODEMPRESA = @EMPRE) AS VARCHAR(40))),'') AS DESCTAVTA, " & vbCrLf & _
              "ISNULL(RTRIM(CAST((SELECT RTRIM(PLA.NUMPLANCUENTA) AS CUENTA3 FROM PLANCUENTAS PLA WHERE P.CUENTACOSTO = PLA.CODPLANCUENTA AND PLA.CODEMPRESA = @EMPRE) AS VARCHAR(40))),'') AS NUMCTACOSTO, " & vbCrLf & _
              "ISNULL(RTRIM(CAST((SELECT RTRIM(PLA.DESPLANCUENTA) AS DESCUENTA3 FROM PLANCUENTAS PLA WHERE P.CUENTACOSTO = PLA.CODPLANCUENTA AND PLA.CODEMPRESA = @EMPRE) AS VARCHAR(40))),'') AS DESCTACOSTO, " & vbCrLf & _
              "ISNULL((SELECT ISNULL(PR.PRECIOVENTA,0) AS PRECIOVENTA FROM PRECIO PR, PRECIOPRIORIDAD PP WHERE P.CODPRODUCTO = PR.CODPRODUCTO AND PR.CODEMPRESA = @EMPRE " & vbCrLf & _
              "AND PR.CODSUCURSAL = @SUCU AND PR.CODLISTA = @TIPOLI AND PR.CODMONEDA = @MONEDAVENTA " & vbCrLf & _
              "AND PR.CODPRIORIDAD = PP.CODPRIORIDAD AND PP.ORDEN = 1),0) AS PRECIOVENTA " & vbCrLf & _
              "FROM PRODUCTOS P " & vbCrLf & _
              "LEFT OUTER JOIN PRECIO PR ON PR.CODPRODUCTO = P.CODPRODUCTO " & vbCrLf & _
              "LEFT OUTER JOIN TIPOLISTA TL ON PR.CODLISTA = TL.CODLISTA " & vbCrLf & _
              "WHERE P.CODPRODUCTO = " & codigo_de_producto & " AND P.CODEMPRESA = " & codigo_empresa & ""

        da = New SqlDataAdapter(sql, sqlc)
        ds = New DataSet()
        da.Fill(ds)
        ser.Cerrar(sqlc)
        Return ds
    End Function
End Class

Imports System.Data.SqlClient

Namespace SentComparativoVentas
''' <summary>
''' The monthly amounts of a branch's year that the sales are compared with (COMPARATIVOANUAL, one
''' row a branch number and year).
''' </summary>
Public Class ComparativoVentas
    Private ser As New BD.ABD
    Private auditoria As New SentAuditoria.Auditoria
    Private Shared ReadOnly Meses() As String = {"ENERO", "FEBRERO", "MARZO", "ABRIL", "MAYO", "JUNIO", "JULIO", "AGOSTO", "SEPTIEMBRE", "OCTUBRE", "NOVIEMBRE", "DICIEMBRE"}

    Public Function DsRecorrerCodigo(ByVal codEmpresa As Long) As DataTable
        Return Leer("SELECT CODCOMPARATIVO FROM COMPARATIVOANUAL WHERE CODEMPRESA = @VALOR ORDER BY CODCOMPARATIVO", codEmpresa)
    End Function

    ''' <summary>
    ''' The row with its branch: the number as NUMSUCURSAL and SUCURSAL, DESSUCURSAL, ANIO and the
    ''' twelve months.
    ''' </summary>
    Public Function DsRecorrerDescripcion(ByVal codComparativo As Long) As DataTable
        Return Leer("SELECT CA.CODCOMPARATIVO, RTRIM(CA.SUCURSAL) AS NUMSUCURSAL, RTRIM(CA.SUCURSAL) AS SUCURSAL, ISNULL(RTRIM(S.DESSUCURSAL), '') AS DESSUCURSAL, CA.ANIO, " &
                    "CA." & String.Join(", CA.", Meses) & " FROM COMPARATIVOANUAL CA LEFT OUTER JOIN SUCURSAL S ON S.NUMSUCURSAL = CA.SUCURSAL AND S.CODEMPRESA = CA.CODEMPRESA " &
                    "WHERE CA.CODCOMPARATIVO = @VALOR", codComparativo)
    End Function

    ''' <summary>
    ''' The months come as the screen shows them.
    ''' </summary>
    Public Function Insertar(ByVal codSucursal As Long, ByVal numSucursal As String, ByVal desSucursal As String, ByVal anio As String, ByVal enero As String, ByVal febrero As String, ByVal marzo As String, ByVal abril As String, ByVal mayo As String, ByVal junio As String, ByVal julio As String, ByVal agosto As String, ByVal septiembre As String, ByVal octubre As String, ByVal noviembre As String, ByVal diciembre As String, ByVal codEmpresa As Long, ByVal codUsuario As Long) As Boolean
        Return Grabar("DECLARE @CODIGO AS NUMERIC(18) SET @CODIGO = (SELECT ISNULL(MAX(CODCOMPARATIVO), 0) + 1 FROM COMPARATIVOANUAL) " &
                      "INSERT INTO COMPARATIVOANUAL(CODCOMPARATIVO, SUCURSAL, ANIO, " & String.Join(", ", Meses) & ", CODUSUARIO, CODEMPRESA, FECGRA) " &
                      "VALUES(@CODIGO, @SUCURSAL, @ANIO, @" & String.Join(", @", Meses) & ", @USUARIO, @EMPRESA, GETDATE())",
                      0, numSucursal, desSucursal, anio, {enero, febrero, marzo, abril, mayo, junio, julio, agosto, septiembre, octubre, noviembre, diciembre}, codEmpresa, codUsuario, 1, 0, 0)
    End Function

    Public Function Modificar(ByVal codComparativo As Long, ByVal numSucursal As String, ByVal desSucursal As String, ByVal anio As String, ByVal enero As String, ByVal febrero As String, ByVal marzo As String, ByVal abril As String, ByVal mayo As String, ByVal junio As String, ByVal julio As String, ByVal agosto As String, ByVal septiembre As String, ByVal octubre As String, ByVal noviembre As String, ByVal diciembre As String, ByVal codEmpresa As Long, ByVal codUsuario As Long) As Boolean
        Dim asignaciones As New List(Of String)
        For Each mes As String In Meses
            asignaciones.Add(mes & " = @" & mes)
        Next
        Return Grabar("UPDATE COMPARATIVOANUAL SET SUCURSAL = @SUCURSAL, ANIO = @ANIO, " & String.Join(", ", asignaciones) & ", CODUSUARIO = @USUARIO, FECGRA = GETDATE() " &
                      "WHERE CODCOMPARATIVO = @CODIGO",
                      codComparativo, numSucursal, desSucursal, anio, {enero, febrero, marzo, abril, mayo, junio, julio, agosto, septiembre, octubre, noviembre, diciembre}, codEmpresa, codUsuario, 0, 1, 0)
    End Function

    Public Function Eliminar(ByVal codComparativo As Long, ByVal numSucursal As String, ByVal desSucursal As String, ByVal codUsuario As Long, ByVal codEmpresa As Long) As Boolean
        Return Grabar("DELETE FROM COMPARATIVOANUAL WHERE CODCOMPARATIVO = @CODIGO", codComparativo, numSucursal, desSucursal, "", Nothing, codEmpresa, codUsuario, 0, 0, 1)
    End Function

    ''' <summary>
    ''' Comparativo Anual Mensual: the year of a branch (its number) with its twelve months, as the
    ''' screen shows them; ModificarComparativo changes the row of that branch and year.
    ''' </summary>
    Public Function insertarcomparativo(ByVal numSucursal As String, ByVal anio As String, ByVal enero As String, ByVal febrero As String, ByVal marzo As String, ByVal abril As String, ByVal mayo As String, ByVal junio As String, ByVal julio As String, ByVal agosto As String, ByVal septiembre As String, ByVal octubre As String, ByVal noviembre As String, ByVal diciembre As String, ByVal codEmpresa As Long, ByVal codUsuario As Long) As Boolean
        Return Insertar(0, numSucursal, "", anio, enero, febrero, marzo, abril, mayo, junio, julio, agosto, septiembre, octubre, noviembre, diciembre, codEmpresa, codUsuario)
    End Function

    Public Function ModificarComparativo(ByVal numSucursal As String, ByVal anio As String, ByVal enero As String, ByVal febrero As String, ByVal marzo As String, ByVal abril As String, ByVal mayo As String, ByVal junio As String, ByVal julio As String, ByVal agosto As String, ByVal septiembre As String, ByVal octubre As String, ByVal noviembre As String, ByVal diciembre As String, ByVal codEmpresa As Long, ByVal codUsuario As Long) As Boolean
        Dim codigo As DataTable = Leer("SELECT CODCOMPARATIVO FROM COMPARATIVOANUAL WHERE CODEMPRESA = @VALOR AND SUCURSAL = @SUCURSAL AND ANIO = @ANIO", codEmpresa, "@SUCURSAL", If(numSucursal, "").Trim, "@ANIO", CInt(Val(anio)))
        If codigo.Rows.Count = 0 Then Return False
        Return Modificar(CLng(codigo.Rows(0)(0)), numSucursal, "", anio, enero, febrero, marzo, abril, mayo, junio, julio, agosto, septiembre, octubre, noviembre, diciembre, codEmpresa, codUsuario)
    End Function

    Private Function Leer(ByVal consulta As String, ByVal valor As Long, ByVal ParamArray otros() As Object) As DataTable
        Dim dt As New DataTable
        Dim cnn As SqlConnection = ser.Abrir()
        Try
            Dim da As New SqlDataAdapter(consulta, cnn)
            da.SelectCommand.Parameters.AddWithValue("@VALOR", valor)
            For i As Integer = 0 To otros.Length - 2 Step 2
                da.SelectCommand.Parameters.AddWithValue(CStr(otros(i)), otros(i + 1))
            Next
            da.Fill(dt)
        Finally
            ser.Cerrar(cnn)
        End Try
        Return dt
    End Function

    Private Function Grabar(ByVal consulta As String, ByVal codigo As Long, ByVal numSucursal As String, ByVal desSucursal As String, ByVal anio As String, ByVal importes() As String, ByVal codEmpresa As Long, ByVal codUsuario As Long, ByVal insertar As Byte, ByVal modificar As Byte, ByVal eliminar As Byte) As Boolean
        Dim cnn As SqlConnection = ser.Abrir()
        Dim myTrans As SqlTransaction = cnn.BeginTransaction(IsolationLevel.ReadCommitted, "Comparativo")
        Try
            Dim cmd As New SqlCommand(consulta, cnn, myTrans)
            cmd.Parameters.AddWithValue("@CODIGO", codigo)
            cmd.Parameters.AddWithValue("@SUCURSAL", If(numSucursal, "").Trim)
            cmd.Parameters.AddWithValue("@ANIO", CInt(Val(anio)))
            cmd.Parameters.AddWithValue("@USUARIO", codUsuario)
            cmd.Parameters.AddWithValue("@EMPRESA", codEmpresa)
            If importes IsNot Nothing Then
                For i As Integer = 0 To Meses.Length - 1
                    Dim importe As Decimal = 0
                    If Trim(importes(i)) <> "" Then importe = CDec(importes(i))
                    cmd.Parameters.AddWithValue("@" & Meses(i), importe)
                Next
            End If
            cmd.ExecuteNonQuery()
            cmd.Parameters.Clear()
            auditoria.InsertarTabla("Comparativo de Ventas", numSucursal, desSucursal & " " & anio, insertar, modificar, eliminar, codUsuario, codEmpresa, cmd)
            myTrans.Commit()
            Return True
        Catch ex As Exception
            Try
                myTrans.Rollback("Comparativo")
            Catch
            End Try
            Return False
        Finally
            ser.Cerrar(cnn)
        End Try
    End Function
End Class
End Namespace

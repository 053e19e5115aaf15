' Keeps the payment-condition rows of the CONDICIONPAGO table. Insertar, Modificar and Eliminar
' each open a connection with ser.Abrir and start a named transaction on it. They commit and
' return True on success, or roll back and return False on error. Finally always hands the
' connection to ser.Cerrar. The two DsRecorrer methods fill a DataSet from a query and close the
' connection before returning it. The shared fields are reassigned at the start of each call, so
' they only hold state for the latest call.
Imports System.Data.SqlClient

Public Class Condicion
    Dim sql As String
    Private ser As New BD.ABD
    Private sentFuncion As New Funcion.Funcion

    Dim cmd As SqlCommand
    ''' <summary>
    ''' The returned DataSet is this field, and each query method replaces it with a new instance.
    ''' </summary>
    Dim ds As DataSet
    Dim dr As SqlDataReader
    Dim da As SqlDataAdapter
    Dim cnn As SqlConnection
    Dim myTrans As SqlTransaction
    Dim CodCONDICION As String

    ' Inserta las condiciones
    Public Function Insertar(ByVal numcondicion As String, ByVal descripcion As String, ByVal porcentaje As String, ByVal plazo As String, ByVal modalidadpago As Integer, ByVal codusuario As Integer, ByVal codempresa As Integer) As Boolean
        ' A modalidadpago of -1 is stored as 1. This also applies in Modificar.
        If modalidadpago = -1 Then modalidadpago = 1
        cnn = New SqlConnection
        cnn = ser.Abrir()
        Dim CMMD As SqlCommand = cnn.CreateCommand
        ' The transaction name is what Rollback in the Catch block passes back. If Abrir or
        ' BeginTransaction throw, they do so before the Try, so the exception reaches the caller
        ' instead of becoming False.
        myTrans = cnn.BeginTransaction(IsolationLevel.ReadCommitted, "InsertarCONDICION")
        CMMD.Connection = cnn
        CMMD.Transaction = myTrans
        Dim codigo As Long = sentFuncion.Maximo("codCONDICION", "CONDICIONPAGO") + 1
        Try
            sql = ""
            ' The key is computed inside the same statement and transaction. If the highest
            ' CODCONDICION is 7, the new row gets 8. On an empty table, ISNULL turns the NULL
            ' maximum into 0, so the first row gets 1.
            sql = "DECLARE @CODIGO AS NUMERIC(18)"
            sql = sql & " SET @CODIGO = (SELECT ISNULL(MAX(CODCONDICION), 0) + 1 FROM CONDICIONPAGO) "
            sql = sql & " INSERT INTO CONDICIONPAGO (CODCONDICION,NUMCONDICION,DESCONDICION, PORCENTAJE , CODUSUARIO, CODEMPRESA, FECGRA,PLAZO, MODALIDADPAGO) " & _
                        " VALUES (@CODIGO, @NUMCONDICION, @DESCONDICION, @PORCENTAJE, " & codusuario & "," & codempresa & ", GETDATE(), @PLAZO," & modalidadpago & ")"
            CMMD.CommandText = sql
            ' A Nothing argument is sent as an empty string rather than a database null, here and
            ' for the other three text parameters.
            CMMD.Parameters.AddWithValue("@NUMCONDICION", If(numcondicion, ""))
            CMMD.Parameters.AddWithValue("@DESCONDICION", If(descripcion, ""))
            CMMD.Parameters.AddWithValue("@PORCENTAJE", If(porcentaje, ""))
            CMMD.Parameters.AddWithValue("@PLAZO", If(plazo, ""))
            CMMD.ExecuteNonQuery()
            myTrans.Commit()
            Return True
        Catch ex As Exception
            Try
                myTrans.Rollback("InsertarCONDICION")
            Catch SqlE As SqlException
                If myTrans.Connection IsNot Nothing Then
                    Return False
                End If
            End Try
            Return False
        Finally
            ser.Cerrar(cnn)
        End Try
    End Function

    '    Elimina las condiciones
    Public Function Eliminar(ByVal CODCONDICION As Long) As Boolean
        cnn = New SqlConnection
        cnn = ser.Abrir()
        Dim CMMD As SqlCommand = cnn.CreateCommand
        myTrans = cnn.BeginTransaction(IsolationLevel.ReadCommitted, "EliminarCONDICION")
        CMMD.Connection = cnn
        CMMD.Transaction = myTrans
        Try
            sql = ""
            ' The method returns True whenever the statement runs without error, even if no row
            ' had this code.
            sql = "DELETE FROM CONDICIONPAGO WHERE CODCONDICION = " & CODCONDICION & " "
            CMMD.CommandText = sql
            CMMD.ExecuteNonQuery()
            myTrans.Commit()
            Return True
        Catch ex As Exception
            Try
                myTrans.Rollback("EliminarCONDICION")
            Catch SqlE As SqlException
                If myTrans.Connection IsNot Nothing Then
                    Return False
                End If
            End Try
            Return False
        Finally
            ser.Cerrar(cnn)
        End Try
    End Function

    ' Modifica las Condiciones
    Public Function Modificar(ByVal codcondicioncompra As Integer, ByVal numcondicion As String, ByVal descripcion As String, ByVal porcentaje As String, ByVal plazo As String, ByVal modalidadpago As Integer, ByVal codusuario As Integer, ByVal codempresa As Integer) As Boolean
        If modalidadpago = -1 Then modalidadpago = 1
        cnn = New SqlConnection
        cnn = ser.Abrir()
        Dim CMMD As SqlCommand = cnn.CreateCommand
        myTrans = cnn.BeginTransaction(IsolationLevel.ReadCommitted, "ModificarCONDICION")
        CMMD.Connection = cnn
        CMMD.Transaction = myTrans
        Try
            sql = ""
            sql = ""

            ' The row's user, company and FECGRA are overwritten by every update, with FECGRA set
            ' to the server's current time. CODCONDICION identifies the row.
            sql = "UPDATE CONDICIONPAGO" & _
            " SET " & _
            " CODUSUARIO = " & codusuario & ", " & _
            " DESCONDICION=@DESCONDICION, " & _
            " CODEMPRESA=" & codempresa & ", " & _
            " PORCENTAJE = @PORCENTAJE, " & _
            " PLAZO = @PLAZO, " & _
            " FECGRA = GETDATE(), " & _
            " MODALIDADPAGO = " & modalidadpago & _
            " WHERE CODCONDICION= " & codcondicioncompra & ""

            sql = sql & ""

            CMMD.CommandText = sql
            CMMD.Parameters.AddWithValue("@DESCONDICION", If(descripcion, ""))
            CMMD.Parameters.AddWithValue("@PORCENTAJE", If(porcentaje, ""))
            CMMD.Parameters.AddWithValue("@PLAZO", If(plazo, ""))
            CMMD.ExecuteNonQuery()
            myTrans.Commit()
            Return True
        Catch ex As Exception
            Try
                myTrans.Rollback("ModificarCONDICION")
            Catch SqlE As SqlException
                If myTrans.Connection IsNot Nothing Then
                    Return False
                End If
            End Try
            Return False
        Finally
            ser.Cerrar(cnn)
        End Try
    End Function

    ' Recorrer condiciones
    Public Function DsRecorrerCodigo(Codigo_de_la_Empresa As Long) As DataSet
        cnn = New SqlConnection
        cnn = ser.Abrir()
        da = New SqlDataAdapter
        sql = ""
        ' The result is one table with one code column, holding the codes for the given company.
        sql = "SELECT CODCONDICION FROM CONDICIONPAGO WHERE CODEMPRESA = " & Codigo_de_la_Empresa & ""
        da = New SqlDataAdapter(sql, cnn)
        ds = New DataSet
        Try
            ' The connection is closed even when Fill throws. In that case the exception reaches
            ' the caller and no DataSet is returned.
            da.Fill(ds)
        Finally
            ser.Cerrar(cnn)
        End Try
        Return ds
    End Function
    Public Function DsRecorrerDescripcion(Codigo_de_CONDICION As Long, Codigo_de_la_Empresa As Long) As DataSet
        cnn = New SqlConnection
        cnn = ser.Abrir()
        da = New SqlDataAdapter
        sql = ""
        ' The row is chosen by CODCONDICION alone. RTRIM strips trailing padding from the text
        ' columns, and ISNULL turns null percentage, term and payment mode into 0. Callers
        ' therefore never get DBNull in those three columns.
        sql = "SELECT RTRIM(NUMCONDICION) AS NUMCONDICION, RTRIM(DESCONDICION) AS DESCONDICION, ISNULL(PORCENTAJE,0)  AS PORCENTAJE, ISNULL(PLAZO,0) AS PLAZO, ISNULL(MODALIDADPAGO,0) AS MODALIDADPAGO  FROM CONDICIONPAGO WHERE CODCONDICION = " & Codigo_de_CONDICION & ""
        da = New SqlDataAdapter(sql, cnn)
        ds = New DataSet
        Try
            da.Fill(ds)
        Finally
            ser.Cerrar(cnn)
        End Try
        Return ds
    End Function


End Class

' Writes a cost value, user code and date onto each selected product inside one database
' transaction. CalculoCostoPromedio first calls LeerProductos, which opens its own connection and
' selects the company's product codes joined with the FAMILIA, LINEA and RUBRO tables, plus a
' caller-supplied SQL fragment. It then opens a second connection, updates every returned product,
' commits, and returns 0, or 1 after a rollback. Both methods share the sql, ds and connection
' fields, so calls on one instance must not overlap.
Imports System.Data.SqlClient
Imports System
Imports System.Math
Public Class CostoPromedio
    Dim sql As String
    Dim cmd As SqlCommand
    Dim dr As SqlDataReader
    Dim da As SqlDataAdapter
    Dim cnn As SqlConnection
    Dim cnn2 As SqlConnection
    Dim ser As New BD.ABD
    Dim max As New Funcion.Funcion
    Dim sentFuncion As New Funcion.Funcion
    Dim sentFuncion2 As New Funcion.Cadenas
    Dim codA As Int64
    Dim costo_promedio As Decimal
    Dim ds As DataSet
    Dim myTrans As SqlTransaction
    Dim productos As DataTable
    Dim strFecha As String
    Dim formato As New System.Globalization.CultureInfo("es-PY", True)
    Dim fecha As Date
    Dim b As Date
    Dim cantidad As Decimal
    Dim costo As Decimal
    Dim costopromedio As Decimal
    Function CalculoCostoPromedio(ByVal codigo_usuario As Int64, _
                        ByVal codigo_empresa As Int64, _
                        ByVal codigo_sucursal As Integer, _
                        ByVal fecha As String, _
                        ByVal candecimal As Integer, _
                        ByVal condiciones As String) As Int64

        Dim dsc As New DataSet
        dsc.Dispose()
        dsc.Clear()
        dsc = LeerProductos(codigo_empresa, condiciones)
        ' LeerProductos fills an unnamed DataSet, so its single result table gets the default name
        ' "Table".
        productos = dsc.Tables("Table")
        cnn = New SqlConnection
        cnn = ser.Abrir()
        Try
            cmd = cnn.CreateCommand()
            ' The name passed here is the one Rollback uses below, so the two strings must stay
            ' equal.
            myTrans = cnn.BeginTransaction(IsolationLevel.ReadCommitted, "CalculoCostoPromedio")
            cmd.Connection = cnn
            cmd.Transaction = myTrans
            cmd.Parameters.AddWithValue("@fecha", fecha)
            b = Date.Parse(Now, formato) ' TRABAJA CON DOS CIFRAS Y VA 09/01/2010 y da 01/09/2010, COMO DATE
            strFecha = b


            Dim i As Integer
            Dim contar As Int64 = 0
            Dim aux As Integer = 0
            ' The rows are zero-based, hence i - 1. With no products the loop is skipped and an
            ' empty transaction is still committed.
            For i = 1 To productos.Rows.Count

                Dim varCP = costopromedio
                ' Relies on CStr giving a comma decimal separator, as in es-PY. For example,
                ' 1234,5 becomes 1234.5, a valid SQL numeric literal.
                Dim varCPS As String = CStr(varCP)
                varCPS = varCPS.Replace(".", "")
                varCPS = varCPS.Replace(",", ".")

                sql = ""
                sql = "UPDATE PRODUCTOS SET COSTOPP = " & varCPS & ", USUPP = " & codigo_usuario & ", FECHAPP = @fecha WHERE CODPRODUCTO = " & productos.Rows(i - 1).Item("codproducto") & ""
                cmd.CommandText = sql
                cmd.ExecuteNonQuery()
            Next
            myTrans.Commit()

            Return 0
        Catch ex As Exception
            MsgBox(ex.Message)
            ' If the rollback itself throws a SqlException, the method still returns 1 on every
            ' path.
            Try
                myTrans.Rollback("CalculoCostoPromedio")
            Catch ex2 As SqlException
                If Not myTrans.Connection Is Nothing Then
                    Return 1
                End If
            End Try
            Return 1
        Finally
            ' Runs after both returns, closing the connection before it is handed to ser.Cerrar.
            cnn.Close()
            ser.Cerrar(cnn)
        End Try

    End Function
    Function LeerProductos(ByVal codigo_empresa As Int64, ByVal condiciones As String) As DataSet
        cnn2 = New SqlConnection
        cnn2 = ser.Abrir()

        da = New SqlDataAdapter
        sql = ""
        sql = "select P.CODPRODUCTO from PRODUCTOS P, FAMILIA F, LINEA L, RUBRO R " & _
        "where P.CODEMPRESA = " & codigo_empresa & " AND P.CODFAMILIA=F.CODFAMILIA AND P.CODLINEA=L.CODLINEA AND P.CODRUBRO=R.CODRUBRO "
        ' The fragment is appended directly after the last join condition, so it must begin with a
        ' connective such as AND.
        sql += condiciones
        Try
            da = New SqlDataAdapter(sql, cnn2)
            ds = New DataSet
            da.Fill(ds)
        Finally
            cnn2.Close()
        End Try
        Return ds
    End Function

End Class

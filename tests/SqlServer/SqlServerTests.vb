Imports System.Data.SqlClient
Imports Xunit

''' <summary>What the program's SQL relies on from the server, sent through SqlClient as its code sends it.</summary>
<Collection("SqlServer")>
Public Class SqlServerTests

    Private ReadOnly db As SqlServerFixture

    Public Sub New(db As SqlServerFixture)
        Me.db = db
    End Sub

    <Fact>
    Public Sub InsertWithParameters_ReadsBackByNameAndDmyDate()
        Using cnn As New SqlConnection(db.ConnectionString)
            cnn.Open()
            Dim cmd As New SqlCommand("DECLARE @CODIGO AS NUMERIC(25) SET @CODIGO = (SELECT ISNULL(MAX(CODUSUARIO), 0) + 1 FROM USUARIO) " &
                "INSERT INTO USUARIO(CODUSUARIO, CODEMPRESA, DESUSUARIO, PASSUSUARIO, NIVELCUENTA, FECGRA) VALUES (@CODIGO, 1, @DESUSUARIO, @PASSUSUARIO, 2, '05/02/2024 10:30:00')", cnn)
            cmd.Parameters.AddWithValue("@DESUSUARIO", "CAJERO")
            cmd.Parameters.AddWithValue("@PASSUSUARIO", "clave")
            Assert.Equal(1, cmd.ExecuteNonQuery())

            cmd = New SqlCommand("select max(codusuario) as maximo from usuario where desusuario = @desusuario AND passusuario = @passusuario and codempresa = 1", cnn)
            cmd.Parameters.AddWithValue("@desusuario", "cajero")
            cmd.Parameters.AddWithValue("@passusuario", "clave")
            Dim codigo = cmd.ExecuteScalar()
            Assert.Equal(2D, codigo)

            Dim da As New SqlDataAdapter("SELECT RTRIM(U.DESUSUARIO) + ' (' + RTRIM(S.DESSUCURSAL) + ')' AS NOMBRE, CONVERT(VARCHAR(10), U.FECGRA, 103) AS FECHA, " &
                "U.FECGRA, ISNULL(U.NIVELCUENTA, 0) AS NIVEL FROM USUARIO U LEFT JOIN SUCURSAL S ON S.CODSUCURSAL = 1 " &
                "WHERE U.CODUSUARIO = " & codigo.ToString() & " AND U.FECGRA BETWEEN '01/02/2024' AND '29/02/2024'", cnn)
            Dim ds As New DataSet
            da.Fill(ds)
            Dim fila = ds.Tables("Table").Rows(0)
            Assert.Equal("CAJERO (CASA CENTRAL)", fila("NOMBRE"))
            Assert.Equal("05/02/2024", fila("FECHA"))
            Assert.Equal(New DateTime(2024, 2, 5, 10, 30, 0), fila("FECGRA"))
            Assert.Equal(2, CInt(fila("NIVEL")))
        End Using
    End Sub

    <Fact>
    Public Sub DuplicateKey_IsError2627_AndRollbackByName_UndoesTheTransaction()
        Using cnn As New SqlConnection(db.ConnectionString)
            cnn.Open()
            Dim insert = "INSERT INTO SUCURSAL(CODSUCURSAL, CODEMPRESA, DESSUCURSAL) VALUES (@CODIGO, 1, 'DEPOSITO')"
            Dim myTrans = cnn.BeginTransaction(IsolationLevel.ReadCommitted, "Sucursal")
            Dim cmd As New SqlCommand(insert, cnn, myTrans)
            cmd.Parameters.AddWithValue("@CODIGO", 7)
            cmd.ExecuteNonQuery()
            Dim ex = Assert.Throws(Of SqlException)(Sub() cmd.ExecuteNonQuery())
            Assert.Equal(2627, ex.Number)
            myTrans.Rollback("Sucursal")
            Assert.Equal(0, CInt(New SqlCommand("SELECT COUNT(*) FROM SUCURSAL WHERE CODSUCURSAL = 7", cnn).ExecuteScalar()))

            Dim aborta As New SqlCommand("SELECT * FROM NOEXISTE", cnn)
            Dim noExiste = Assert.Throws(Of SqlException)(Sub() aborta.ExecuteNonQuery())
            Assert.Equal(208, noExiste.Number)
        End Using
    End Sub

End Class

' Keeps the expiry date and lot of each product's stock per branch in PRODUCTOSUCURSALVENCIMIENTO,
' and reads the rows a screen needs to pick a product and see its stock by expiry. Modificar sends
' its update and the audit insert through the shared cmd inside one named transaction on sqlc. The
' three query methods fill class-level DataTables that are cleared and refilled on each call.
' Every method opens sqlc through ser.Abrir and closes it through ser.Cerrar in Finally.
Imports System.Data.SqlClient
Imports Funcion
Imports BD
Imports SentAuditoria

Public Class MantenimientoVcto

    Dim funcion As New Funcion.Funcion
    Dim Auditoria As New SentAuditoria.Auditoria
    Private ser As BD.ABD = New BD.ABD
    Dim sqlc, sqlc1, sqlc2 As SqlConnection
    Dim cmd, cmd1, cmd2 As SqlCommand
    Dim myTrans As SqlTransaction
    Dim sql, sql1, sql2 As String
    ''' <summary>
    ''' These tables are returned to callers and reused, so a later call changes the contents of a
    ''' table a caller already holds.
    ''' </summary>
    Private dtCodigo As New DataTable("CODIGO")
    Private dtDescripcion As New DataTable("DESCRIPCION")
    Dim dr As SqlDataReader
    Dim da As SqlDataAdapter
    Dim ds As DataSet
    Private dt As New DataTable("RESULTADO")

    Public Sub New()
        cmd = New SqlCommand
        cmd1 = New SqlCommand
        cmd2 = New SqlCommand

        sqlc = New SqlConnection
        sqlc1 = New SqlConnection
        sqlc2 = New SqlConnection
    End Sub

    Public Function Modificar(ByVal CodProducto As Long, ByVal CodSucursal As Long, _
                        ByVal Codigo_Usuario As Long, ByVal Codigo_Empresa As Long, _
                        ByVal Vcto As String, ByVal Lote As String, ByVal Vcto_Anterior As String, _
                        ByVal Lote_Anterior As String) As Boolean
        Dim Cantidad As Integer
        Dim retorno As Boolean
        'abriendo conexiones a la base de datos
        ser.Abrir(sqlc)

        'Creando  objecto Command
        myTrans = sqlc.BeginTransaction(IsolationLevel.ReadCommitted, "ModificarVcto")
        cmd.Connection = sqlc
        cmd.Transaction = myTrans

        Try
            ' Vcto is read as dd/MM/yyyy (year at index 6, month at index 3), and its day is
            ' replaced by the month's last day. For month 04 the day becomes 30. A string shorter
            ' than 10 characters throws here and the method returns False.
            Dim dias As String = DateTime.DaysInMonth(Vcto.Substring(6, 4), Vcto.Substring(3, 2))
            Vcto = dias & "/" & Vcto.Substring(3, 2) & "/" & Vcto.Substring(6, 4)

            'se corrige el vcto
            'primero se corrige el vcto en vcto
            If CDbl(funcion.ExecuteScalar("SELECT CODPRODUCTO FROM PRODUCTOSUCURSALVENCIMIENTO WHERE CODPRODUCTO = " & CodProducto & " AND FECHAVCTO = '" & Vcto & "' AND LOTE = '" & Replace(Lote, "'", "''") & "' AND CODSUCURSAL = " & CodSucursal)) > 0 Then
                ' The quantity must be read before the old row is zeroed by the batch below.
                Cantidad = CInt(funcion.ExecuteScalar("SELECT CANTIDAD FROM PRODUCTOSUCURSALVENCIMIENTO WHERE CODPRODUCTO = " & CodProducto & " AND CODSUCURSAL = " & CodSucursal & " AND FECHAVCTO = '" & Replace(Vcto_Anterior, "'", "''") & "' AND LOTE = '" & Replace(Lote_Anterior, "'", "''") & "' "))

                Me.sql = ""

                Me.sql = "UPDATE PRODUCTOSUCURSALVENCIMIENTO SET CANTIDAD = 0 WHERE codsucursal = " & CodSucursal & " and codproducto = " & CodProducto & " and FECHAVCTO = '" & Replace(Vcto_Anterior, "'", "''") & "'  and LOTE = '" & Replace(Lote_Anterior, "'", "''") & "' "
                ' Both UPDATEs go as one batch in a single ExecuteNonQuery. The old row is kept
                ' with CANTIDAD 0 rather than deleted, and the query methods' CANTIDAD > 0 filter
                ' then hides it.
                Me.sql = Me.sql & "UPDATE PRODUCTOSUCURSALVENCIMIENTO SET CANTIDAD = CANTIDAD + " & Cantidad & " WHERE codsucursal = " & CodSucursal & " and codproducto = " & CodProducto & " and FECHAVCTO = '" & Vcto & "' and LOTE = '" & Replace(Lote, "'", "''") & "' "
            Else
                Me.sql = ""
                ' Only the key columns change here, so the quantity moves with the row.
                Me.sql = "UPDATE PRODUCTOSUCURSALVENCIMIENTO SET FECHAVCTO = '" & Vcto & "', LOTE = '" & Replace(Lote, "'", "''") & "' WHERE codsucursal = " & CodSucursal & " and codproducto = " & CodProducto & " and FECHAVCTO = '" & Replace(Vcto_Anterior, "'", "''") & "' and LOTE = '" & Replace(Lote_Anterior, "'", "''") & "' "
            End If

            cmd.CommandText = Me.sql
            ' cmd is passed to the audit insert afterwards so that it runs in the same transaction
            ' and is committed with the update.
            cmd.ExecuteNonQuery()

            'Insertar Tabla Auditoría
            Auditoria.InsertarTabla("Mantenimiento Vcto", "Producto: " & funcion.Descripcion_Tabla("CODIGOBARRA", "PRODUCTOS", "CODPRODUCTO", CodProducto, Codigo_Empresa), _
                      " Sucursal: " & funcion.Descripcion_Tabla("DESSUCURSAL", "SUCURSAL", "CODSUCURSAL", CodSucursal, Codigo_Empresa) & " Vcto:" & Vcto & " Lote:" & Lote, _
                      0, 1, 0, Codigo_Usuario, Codigo_Empresa, cmd)

            'guardar
            myTrans.Commit()
            retorno = True
        Catch ex As Exception
            ' A SqlException from the rollback itself is swallowed, and every failure path returns
            ' False.
            Try
                MsgBox(ex.ToString)
                myTrans.Rollback("ModificarVcto")
            Catch sqlerror As SqlException
                If myTrans.Connection IsNot Nothing Then
                    retorno = False
                End If
            End Try
            retorno = False
        Finally
            ser.Cerrar(sqlc)
        End Try
        Return retorno
    End Function

    ''' <summary>
    ''' Because of the inner join, a product with several positive expiry rows in the branch appears
    ''' once per row.
    ''' </summary>
    Public Function DsRecorrerCodigo(ByVal Codigo_Empresa As Long, ByVal SucCodigo As Long) As DataTable
        ' Rows.Clear keeps the columns from earlier fills, and Fill adds the new rows to them.
        dtCodigo.Rows.Clear()
        ser.Abrir(sqlc)
        Me.sql = ""
        Me.sql = "SELECT P.CODPRODUCTO FROM PRODUCTOS P INNER JOIN PRODUCTOSUCURSALVENCIMIENTO PS ON PS.CODPRODUCTO = P.CODPRODUCTO AND PS.CODSUCURSAL = " & SucCodigo & " WHERE CODEMPRESA = " & Codigo_Empresa & " AND PRODUCTOACTIVO = 1 AND PS.CANTIDAD > 0"

        Try
            cmd.CommandText = Me.sql
            cmd.Connection = sqlc
            da = New SqlDataAdapter(cmd)
            da.Fill(dtCodigo)
        Catch ex As Exception
            MsgBox(ex.ToString)
        Finally
            ser.Cerrar(sqlc)
        End Try
        Return dtCodigo
    End Function

    ''' <summary>
    ''' Returns at most the product's code, trimmed barcode and trimmed description, and only when
    ''' the product belongs to the given company.
    ''' </summary>
    Public Function DsRecorrerDescripcion(ByVal codigo_de_busqueda As Long, _
                                ByVal empcodigo As Long) As DataTable
        dtDescripcion.Rows.Clear()
        ser.Abrir(sqlc)
        Me.sql = ""
        Me.sql = "SELECT CODPRODUCTO, RTRIM(CODIGOBARRA) AS CODIGOBARRA, RTRIM(DESPRODUCTO) AS DESPRODUCTO FROM  PRODUCTOS WHERE CODPRODUCTO = " & codigo_de_busqueda & " AND CODEMPRESA = " & empcodigo & ""
        Try
            cmd.Connection = sqlc
            cmd.CommandText = Me.sql
            da = New SqlDataAdapter(cmd)
            da.Fill(dtDescripcion)
        Catch ex As Exception
            MsgBox(ex.ToString)
        Finally
            ser.Cerrar(sqlc)
        End Try
        Return dtDescripcion
    End Function

    Public Function CargarPrecio(ByVal codigo_de_busqueda As Long, ByVal SucCodigo As Long) As DataTable
        dt.Rows.Clear()
        ser.Abrir(sqlc)
        sql = ""
        ' CONVERT style 103 gives dd/mm/yyyy, the same layout Modificar parses, so a returned
        ' FECHAVCTO and LOTE can be passed back as Vcto_Anterior and Lote_Anterior.
        sql = "SELECT P.CODPRODUCTO, P.CODIGOBARRA, P.DESPRODUCTO, PS.CANTIDAD, CONVERT(VARCHAR(10),PS.FECHAVCTO,103) AS FECHAVCTO, PS.LOTE FROM PRODUCTOSUCURSALVENCIMIENTO PS INNER JOIN PRODUCTOS P ON P.CODPRODUCTO = PS.CODPRODUCTO WHERE CODSUCURSAL = " & SucCodigo & " AND PS.CANTIDAD > 0 AND P.CODPRODUCTO = " & codigo_de_busqueda
        Try
            cmd.Connection = sqlc
            cmd.CommandText = sql
            da = New SqlDataAdapter(cmd)
            da.Fill(dt)
        Catch ex As Exception
            MsgBox(ex.ToString)
        Finally
            ser.Cerrar(sqlc)
        End Try
        Return dt
    End Function

End Class

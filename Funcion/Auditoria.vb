Namespace Global.SentAuditoria

    ''' <summary>
    ''' Writes the audit rows: InsertarTabla into AUDITORIATABLAS and InsertarMovimiento into
    ''' AUDITORIAMOVIMIENTOS, on the caller's command and transaction, as Necesarios does.
    ''' </summary>
    Public Class Auditoria
        Inherits Global.Funcion.Necesarios

        ''' <summary>
        ''' The values passed as the insertar, modificar and eliminar flags.
        ''' </summary>
        Public Enum enumAcciones As Byte
            QUITAR = 0
            INSERTAR = 1
            MODIFICAR = 1
            ELIMINAR = 1
        End Enum

        Public Enum SiNo As Byte
            No = 0
            Si = 1
        End Enum

        Public Enum Tipo_Auditoria As Byte
            No_Inserto = 0
            Inserto = 1
            No_Actualizo = 0
            Actualizo = 1
            No_Borro = 0
            Borro = 1
        End Enum

        ''' <summary>
        ''' Records a movement that was refused or cancelled, such as a supervisor's authorisation
        ''' that failed, in AUDITORIAMOVIMIENTOS like InsertarMovimiento, on its own connection since
        ''' no transaction of the caller is running. The table has no column for the cancel flag.
        ''' </summary>
        Public Sub CancelarMovimiento(ByVal movimiento As String, ByVal sucursal As String, ByVal comprobante As String, ByVal numero As String, ByVal moneda As String, ByVal cotizacion1 As String, ByVal cotizacion2 As String, ByVal fechaMovimiento As String, ByVal fechaProceso As String, ByVal observacion As String, ByVal importe As String, ByVal detalle As String, ByVal insertar As Byte, ByVal modificar As Byte, ByVal eliminar As Byte, ByVal cancelar As Byte, ByVal codUsuario As Long, ByVal codEmpresa As Long)
            Dim aux As New Global.BD.ABD
            Dim conn = aux.Abrir()
            Try
                InsertarMovimiento(movimiento, sucursal, comprobante, numero, moneda, cotizacion1, cotizacion2, fechaMovimiento, fechaProceso, observacion, importe, detalle, insertar, modificar, eliminar, codUsuario, codEmpresa, conn.CreateCommand())
            Finally
                aux.Cerrar(conn)
            End Try
        End Sub

        ''' <summary>
        ''' The kinds of movement in the audit, for a filter list: ARCHIVO to show and VALOR to filter
        ''' by, in table "Table".
        ''' </summary>
        Public ReadOnly Property Movimientos As DataSet
            Get
                Dim aux As New Global.BD.ABD
                Dim conn = aux.Abrir()
                Try
                    Dim ds As New DataSet
                    Dim da As New SqlClient.SqlDataAdapter("SELECT DISTINCT RTRIM(MOVIMIENTO) AS ARCHIVO, RTRIM(MOVIMIENTO) AS VALOR FROM AUDITORIAMOVIMIENTOS ORDER BY ARCHIVO", conn)
                    da.Fill(ds)
                    Return ds
                Finally
                    aux.Cerrar(conn)
                End Try
            End Get
        End Property

    End Class

    ''' <summary>
    ''' The audit class under the name that some data classes give it.
    ''' </summary>
    Public Class TAuditoria
        Inherits Auditoria
    End Class

End Namespace

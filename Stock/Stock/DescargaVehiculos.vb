Namespace Stock
''' <summary>
''' Descarga de Vehículos (Procesos, "Descarga Camiones"): what a delivery vehicle, kept as a
''' branch, has to unload at the end of a day: per product, what was transferred to it, what it
''' sold and the rest (SentTransferencias.Transferencias.DsRecorrerDetalleDescarga). The arrows
''' go through the company's branches; Buscar looks one up; Nuevo starts over on today's date.
''' </summary>
Partial Public Class DescargaVehiculos
    Private sentTransferencias As New SentTransferencias.Transferencias
    Private dtCodigo As DataTable
    Private posicion As Integer

    Private Sub DescargaVehiculos_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        AsignarEventos(Me)
        AddHandler KeyPress, AddressOf Salir
        dtCodigo = funcion.TraerDataTable("SELECT CODSUCURSAL, RTRIM(NUMSUCURSAL) AS NUMSUCURSAL, RTRIM(DESSUCURSAL) AS DESSUCURSAL FROM SUCURSAL WHERE CODEMPRESA = " & EmpCodigo & " ORDER BY NUMSUCURSAL")
        Fecha1.FechaDate = Today
        Mostrar(0)
    End Sub

    Private Sub Salir(ByVal sender As Object, ByVal e As KeyPressEventArgs)
        If Asc(e.KeyChar) = 27 Then Close()
    End Sub

    Private Sub Mostrar(ByVal nueva As Integer)
        If dtCodigo.Rows.Count = 0 Then Exit Sub
        posicion = Math.Max(0, Math.Min(nueva, dtCodigo.Rows.Count - 1))
        TextBox1.Text = CStr(dtCodigo.Rows(posicion)("NUMSUCURSAL"))
        TextBox1.Tag = dtCodigo.Rows(posicion)("CODSUCURSAL")
        Label1.Text = CStr(dtCodigo.Rows(posicion)("DESSUCURSAL"))
        CargarDescarga()
    End Sub

    ''' <summary>
    ''' The vehicle's day: its sales (rows 2) and the transfers it received (rows 1) of the date,
    ''' summed by product into loaded, sold and to unload.
    ''' </summary>
    Private Sub CargarDescarga()
        Dim fecha As String = Fecha1.FechaCadena
        Dim codSucursal As Long = CLng(TextBox1.Tag)
        Dim movimientos As DataTable = sentTransferencias.DsRecorrerDetalleDescarga(EmpCodigo, Fecha1.FechaDate,
            " AND SO.CODSUCURSAL = " & codSucursal & " AND CONVERT(VARCHAR(10), V.FECHAVENTA, 103) = '" & fecha & "' ",
            " AND SD.CODSUCURSAL = " & codSucursal & " AND CONVERT(VARCHAR(10), T.FECHATRANSFERENCIA, 103) = '" & fecha & "' ")
        Dim descarga As New DataTable("DESCARGA")
        descarga.Columns.Add("CODIGOBARRA")
        descarga.Columns.Add("DESPRODUCTO")
        descarga.Columns.Add("CARGADO", GetType(Decimal))
        descarga.Columns.Add("VENDIDO", GetType(Decimal))
        descarga.Columns.Add("ADESCARGAR", GetType(Decimal))
        descarga.PrimaryKey = New DataColumn() {descarga.Columns("CODIGOBARRA")}
        For Each fila As DataRow In movimientos.Rows
            Dim linea As DataRow = descarga.Rows.Find(fila("codigobarra"))
            If linea Is Nothing Then linea = descarga.Rows.Add(fila("codigobarra"), fila("desproducto"), 0D, 0D, 0D)
            linea("CARGADO") = CDec(linea("CARGADO")) + CDec(fila("cantidadtransferida"))
            linea("VENDIDO") = CDec(linea("VENDIDO")) + CDec(fila("cantidadvendida"))
            linea("ADESCARGAR") = CDec(linea("CARGADO")) - CDec(linea("VENDIDO"))
        Next
        dgDetalle.DataSource = descarga
    End Sub

    Private Sub cmdPrimero_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdPrimero.Click
        Mostrar(0)
    End Sub

    Private Sub cmdAnterior_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdAnterior.Click
        Mostrar(posicion - 1)
    End Sub

    Private Sub cmdSiguiente_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdSiguiente.Click
        Mostrar(posicion + 1)
    End Sub

    Private Sub cmdUltimo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdUltimo.Click
        Mostrar(dtCodigo.Rows.Count - 1)
    End Sub

    Private Sub cmdNuevo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdNuevo.Click
        Fecha1.FechaDate = Today
        Mostrar(0)
    End Sub

    Private Sub cmdBuscar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdBuscar.Click
        Buscar_Tabla("SUCURSAL", "DESSUCURSAL", "CODSUCURSAL", "NUMSUCURSAL", "Buscar Vehículo")
        If Campo_clave_tablas <> "0" Then
            Mostrar(dtCodigo.Rows.IndexOf(dtCodigo.Select("CODSUCURSAL = " & CLng(Campo_clave_tablas)).FirstOrDefault()))
        End If
    End Sub

    Private Sub Fecha1_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Fecha1.Validated
        Mensaje(Fecha1.Mensaje)
        If dtCodigo IsNot Nothing AndAlso dtCodigo.Rows.Count > 0 Then CargarDescarga()
    End Sub

End Class
End Namespace

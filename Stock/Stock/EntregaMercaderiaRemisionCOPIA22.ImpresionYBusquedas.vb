Imports System.Data.SqlClient

Namespace Stock
Partial Public Class EntregaMercaderiaRemisionCOPIA22
    Inherits System.Windows.Forms.Form

    Friend WithEvents TextBox5 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox29 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox30 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox31 As System.Windows.Forms.TextBox

#Region "DECLARACION DE VARIABLES"

    Private dr As SqlDataReader
    Private numero As String
    Private con As Integer
    Private nrotimbrado_reme As String
    Private fechainciovalidez As String
    Private finvigencia As String
    Dim nroremision As Long

#End Region

#Region "EVENTOS"

    Private Sub TextBox29_Validated(ByVal sender As Object, ByVal e As System.EventArgs)
        If Me.cmdGrabar.Enabled Then

            If Not (TextBox29.Tag = 0) Then

                If sentFuncion.Validar_NumCodigo("NUMREMISION", "REMISION", "NUMREMISION = '" & TextBox29.Text.Trim.Replace("'", "''") & "'  AND FECHAENTREGA = '" & TextBox30.Text.Replace("'", "''") & "' and CODSUCURSAL = " & SucCodigo & " and CODEMPRESA = ", EmpCodigo) Then
                    Mensaje("El número de Remisión generado ya existe")
                Else
                    TextBox30.Focus()
                End If
            End If
        End If
    End Sub

    Private Sub TextBox30_Validated(ByVal sender As Object, ByVal e As System.EventArgs)
        TextBox31.Text = TextBox30.Text
        If RTrim(TextBox30.Text) = "" Then
            Mensaje("Ingrese la Fecha de Remisión")
            TextBox30.Focus()
        Else
            If Me.cmdGrabar.Enabled Then
                If Not (TextBox29.Tag = 0) Then
                    If sentFuncion.Validar_NumCodigo("NUMREMISION", "VENTASENTREGA", "NUMREMISION = '" & TextBox29.Text.Trim.Replace("'", "''") & "'  AND FECHAENTREGA = '" & TextBox30.Text.Replace("'", "''") & "' and CODSUCURSAL = " & SucCodigo & " and CODEMPRESA = ", EmpCodigo) Then
                        Mensaje("El número de Remisión generado ya existe")
                        TextBox29.Focus()
                    Else
                        TextBox31.Focus()
                    End If
                End If
            End If
        End If

    End Sub

    Private Sub TextBox31_Validated(ByVal sender As Object, ByVal e As System.EventArgs)
        If RTrim(TextBox31.Text) = "" Then
            TextBox31.Text = (TextBox30.Text)
        End If
    End Sub

    Private Sub TextBox32_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox32.Validated

        TextBox32.Tag = sentFuncion.Validar_Tabla("CODVEHICULO", "VEHICULOS", "NUMVEHICULO", TextBox32.Text, EmpCodigo, True)

        If TextBox32.Tag = 0 Then
            Mensaje("Vehículo inexistente..verifique!!!")
            TextBox32.Text = ""
            Label53.Text = ""
            TextBox32.Focus()
        Else
            'traer la descripcion del vehiculo
            Me.Label53.Text = sentFuncion.Descripcion_Tabla("DESVEHICULO", "VEHICULOS", "CODVEHICULO", CStr(TextBox32.Tag), EmpCodigo, True)
            TextBox33.Tag = sentFuncion.Validar_Tabla("CODCHOFER", "VEHICULOS", "NUMVEHICULO", TextBox32.Text, EmpCodigo, True)
            TextBox33.Text = sentFuncion.Descripcion_Tabla("NUMCHOFER", "CHOFERES", "CODCHOFER", CStr(TextBox33.Tag), EmpCodigo, True)
            Label54.Text = sentFuncion.Descripcion_Tabla("DESCHOFER", "CHOFERES", "CODCHOFER", CStr(TextBox33.Tag), EmpCodigo, True)

            Me.txtnrochapa.Text = sentFuncion.Descripcion_Tabla("CHAPANRO", "VEHICULOS", "CODVEHICULO", CStr(TextBox32.Tag), EmpCodigo, True)
        End If
    End Sub

    Private Sub TextBox33_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox33.Validated
        TextBox33.Tag = sentFuncion.Validar_Tabla("CODCHOFER", "CHOFERES", "NUMCHOFER", TextBox33.Text, EmpCodigo, True)

        If TextBox33.Tag = 0 Then
            Mensaje("Chofer inexistente..verifique!!!")
            TextBox33.Text = ""
            Label54.Text = ""
            TextBox33.Focus()
            Exit Sub
        Else
            'traer la descripcion del Chofer
            Me.Label54.Text = sentFuncion.Descripcion_Tabla("DESCHOFER", "CHOFERES", "CODCHOFER", CStr(TextBox33.Tag), EmpCodigo, True)
        End If

        If TextBox33.Text = "" Then
            Mensaje("Debe ingresar el Chofer")
            TextBox40.Focus()
        Else

        End If
    End Sub

    Private Sub TextBox37_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox37.Validated
        TextBox37.Tag = sentFuncion.Validar_Tabla("isnull(CODSUCURSAL,0)", "SUCURSAL", "NUMSUCURSAL", TextBox37.Text, EmpCodigo, True)
        If TextBox37.Tag <> 0 Then
            Label59.Text = sentFuncion.Descripcion_Tabla("DESSUCURSAL", "SUCURSAL", "CODSUCURSAL", CStr(TextBox37.Tag), EmpCodigo, True)
        Else
            Mensaje("No existe el Punto de Entrega ingresado")
            TextBox37.Focus()
        End If
    End Sub

    Private Sub TextBox38_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox38.Validated
        If Me.cmdGrabar.Enabled Then
            If TextBox38.Text.Trim.Length > 0 Then
                If sentFuncion.Validar_Tabla("CODORDENTRANSFER", "ORDENTRANSFERENCIA", "CODVENTA = " & TextBox4.Tag & " and NUMORDEN", TextBox38.Text, EmpCodigo, True) > 0 Then
                    TextBox38.Tag = sentFuncion.Validar_Tabla("CODORDENTRANSFER", "ORDENTRANSFERENCIA", "CODVENTA =" & TextBox4.Tag & " and NUMORDEN", TextBox38.Text, EmpCodigo, True)
                    Label61.Text = sentFuncion.Descripcion_Tabla("convert(varchar(10), FECHA, 103)", "ORDENTRANSFERENCIA", "CODVENTA = " & TextBox4.Tag & " and NUMORDEN", TextBox38.Text, Principal.EmpCodigo, True)
                Else
                    Mensaje("No existe Orden de Transferencia con el Número ingresado.")
                    TextBox38.Text = ""
                    TextBox38.Tag = 0
                    Label61.Text = ""
                    TextBox38.Focus()
                End If
            Else
                TextBox38.Tag = 0
                Label61.Text = ""
            End If
        Else
        End If

    End Sub

    Private Sub TextBox35_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox35.Validated
        Dim cont As Short
        Mensaje(sentFuncion.validacion_codigo_tabla_dependiente(Me.cmdGrabar, TextBox35, Label57, "CODCOMPROBANTE", "TIPOCOMPROBANTE", _
        "DESCOMPROBANTE", "NUMTIPOCOMPRO", EmpCodigo))

        cont = sentFuncion.Validar_Tabla("REMISION", "TIPOCOMPROBANTE", "NUMTIPOCOMPRO", TextBox35.Text.Trim, EmpCodigo, True)
        If TextBox35.Text.Length > 0 And cont = 1 Then
            If Not TextBox35.Tag = 0 Then
                Label57.Text = sentFuncion.Descripcion_Tabla("DESCOMPROBANTE", "TIPOCOMPROBANTE", "NUMTIPOCOMPRO", TextBox35.Text, EmpCodigo, True)
                If Label57.Text = "" Then
                    Mensaje("Este comprobante no tiene un rango de numero asignado")
                    TextBox35.Tag = 0
                    TextBox35.Text = ""
                    Label57.Text = ""
                    TextBox35.Focus()
                End If
            End If
        Else
            Mensaje("Este comprobante no puede ser utilizado para REMISION")
            TextBox35.Focus()
            TextBox29.Text = ""
        End If
    End Sub

    Private Sub TxtMoneda4_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtMoneda4.Validated

    End Sub

#End Region

#Region "METODOS"

    Private Sub ImprimirComprobante2()
        Dim men As frmMensaje = New frmMensaje
        men.lblMensaje.Text = "Desea imprimir este Comprobante"
        men.ShowDialog()

        If men.DialogResult = Windows.Forms.DialogResult.Yes Then
            If Principal.nomImpresora = "" Then
                Try
                    dr = sentdetpc.Ultimo(Val(TextBox29.Tag), Principal.IpMaquina, EmpCodigo, SucCodigo)
                    Try
                        While dr.Read
                            Principal.nomImpresora = dr.Item("impresora")
                        End While
                    Catch ex As Exception
                        Mensaje(ex.Message)
                    Finally
                        dr.Close()
                    End Try
                Catch ex As Exception
                    Mensaje(ex.Message)
                End Try
            End If

            If Principal.nomImpresora = "" Then
                Mensaje("No ha seleccionado una impresora")
            Else
                traerdatosempresa()
                ImpEntrega2(nomImpresora)
            End If
        End If
        men.Dispose()
    End Sub

    Public Sub ImpEntrega2(ByVal nomImpresora As String)

        Dim path As String 'variable que contendra la ruta donde se encuentra
        Dim sist As Funcion.Sistema = New Funcion.Sistema
        Dim sentinf As SentInformes.Informes = New SentInformes.Informes
        Dim objInforme As Object = New Reportes.impNotaRemisionActual

        For j As Integer = 1 To 3 Step 1

            path = sist.AppPath(False)


            Try
                Dim a As String = path.Substring(path.Length - 3, 3)
                If (a = "bin") Then
                    path = path.Substring(0, path.Length - 4)
                End If

            Finally
            End Try
            path = path & "\DsBalance.xsd"
            objInforme.PrintOptions.PrinterName = nomImpresora
            objInforme.PrintToPrinter(1, False, 0, 0)
        Next

    End Sub

    Private Sub ImprimirComprobante(ByVal nroremision As Long)

        Dim men As frmMensaje = New frmMensaje
        men.lblMensaje.Text = "Desea imprimir este Comprobante"
        men.ShowDialog()

        If men.DialogResult = Windows.Forms.DialogResult.Yes Then
            nomImpresora = ""
            If Principal.nomImpresora = "" Then
                Try
                    dr = sentdetpc.Ultimo(TextBox35.Tag, Principal.IpMaquina, EmpCodigo, SucCodigo)
                    Try
                        While dr.Read
                            Principal.nomImpresora = dr.Item("impresora")
                        End While
                    Catch ex As Exception
                        Mensaje(ex.Message)
                    Finally
                        dr.Close()
                    End Try
                Catch ex As Exception
                    Mensaje(ex.Message)
                End Try
            End If
            If Principal.nomImpresora = "" Then
                Mensaje("No ha seleccionado una impresora")
            Else
                ImpEntrega(nomImpresora, nroremision)
            End If

        End If
        men.Dispose()
    End Sub

    Public Sub ImpEntrega(ByVal nomImpresora As String, ByVal nroremision As Long)
    End Sub

    Public Sub ImpRemElectronico(ByVal codremision As Long)
        'PRODUCTOS 1 LOGO
        Dim vcantlogos As Integer = 4
        Dim vbinlogo As Integer
        Dim path As String
        Dim vlogo As Byte()
        Dim sist As Funcion.Sistema = New Funcion.Sistema
        Dim objFuncion As Funcion.Funcion = New Funcion.Funcion
        Dim sentinf As SentInformes.Informes = New SentInformes.Informes
        Dim miInforme As CrystalDecisions.CrystalReports.Engine.ReportClass
        Dim codFactura As Integer
        miInforme = New Reportes.impNotaRemisionUltimoLogo1()

        path = sist.AppPath(False)
        Try
            Dim a As String = path.Substring(path.Length - 3, 3)
            If (a = "bin") Then
                path = path.Substring(0, path.Length - 4)
            End If
        Finally
        End Try
        path = path & "\DsBalance.xsd"
        If nomImpresora = "" Then
            Dim vcodcomprobantegeneraretif As Integer = objFuncion.ExecuteScalar("SELECT ISNULL(MAX(TC.CODCOMPROBANTE),0) FROM DETPC D INNER JOIN TIPOCOMPROBANTE TC ON TC.CODCOMPROBANTE = D.CODCOMPROBANTE WHERE IP = '" & IpMaquina & "' AND D.CODEMPRESA = " & EmpCodigo & " AND TC.REMISION = 1 AND TC.ELECTRONICO = 1 ")
            nomImpresora = objFuncion.Descripcion_Tabla("ISNULL(MAX(IMPRESORA),'')", "DETPC", "" & "[IP] = '" & IpMaquina & "' AND CODSUCURSAL = " & SucCodigo & " AND CODCOMPROBANTE", vcodcomprobantegeneraretif, EmpCodigo, True)
        End If

        If nomImpresora = "" Then
            Mensaje("No existe impresora asignada para la impresion")
            miInforme.Dispose()
            Exit Sub
        End If

        'LOGO
        codFactura = sentFuncion.ExecuteScalar("SELECT MAX(TC.CODCOMPROBANTE) FROM DETPC D INNER JOIN TIPOCOMPROBANTE TC ON TC.CODCOMPROBANTE = D.CODCOMPROBANTE WHERE IP = '" & IpMaquina & "' AND D.CODEMPRESA = " & EmpCodigo & " AND TC.REMISION = 1 AND TC.ELECTRONICO = 1 ")
        vbinlogo = Principal.funcion.ExecuteScalar("SELECT ISNULL(CODLOGO, 0) FROM DETPC WHERE IP = '" & IpMaquina & "' AND CODSUCURSAL = " & SucCodigo & " AND CODCOMPROBANTE = " & codFactura & " AND CODEMPRESA = " & EmpCodigo)
        vlogo = Principal.funcion.ExecuteScalar2("SELECT ISNULL(LOGOIMAGEN, 0X0) FROM LOGOS WHERE CODLOGO = " & vbinlogo)

        For j As Integer = 1 To vcantlogos Step 1
            miInforme.DataSourceConnections.Clear()
            miInforme.SetDataSource(sentinf.ImpRemisionElectronica(path, EmpCodigo, EmpDescripcion, TextBox29.Text, codremision, vlogo))
            miInforme.PrintOptions.PrinterName = nomImpresora
            miInforme.PrintToPrinter(1, False, 0, 0)
        Next

        miInforme.Dispose()
    End Sub

    Public Sub ImpRemElectronico(ByVal codremision As Long, ByVal _venta As Long, ByVal _transf As Long)
        'PRODUCTOS 1 LOGO
        Dim path As String
        Dim vlogo As Byte()
        Dim sist As Funcion.Sistema = New Funcion.Sistema
        Dim objFuncion As Funcion.Funcion = New Funcion.Funcion
        Dim sentinf As SentInformes.Informes = New SentInformes.Informes
        Dim miInforme As New impNotaRemisionUltimoLogo1
        Dim miInforme2 As New impNotaRemisionUltimo
        Dim codFactura As Integer
        Dim vbinlogo As Integer
        path = sist.AppPath(False)
        Try
            Dim a As String = path.Substring(path.Length - 3, 3)
            If (a = "bin") Then
                path = path.Substring(0, path.Length - 4)
            End If
        Finally
        End Try
        path = path & "\DsBalance.xsd"
        If nomImpresora = "" Then
            Dim vcodcomprobantegeneraretif As Integer = objFuncion.ExecuteScalar("SELECT ISNULL(MAX(TC.CODCOMPROBANTE),0) FROM DETPC D INNER JOIN TIPOCOMPROBANTE TC ON TC.CODCOMPROBANTE = D.CODCOMPROBANTE WHERE IP = '" & IpMaquina & "' AND D.CODEMPRESA = " & EmpCodigo & " AND TC.REMISION = 1 AND TC.ELECTRONICO = 1 ")
            nomImpresora = objFuncion.Descripcion_Tabla("ISNULL(MAX(IMPRESORA),'')", "DETPC", "" & "[IP] = '" & IpMaquina & "' AND CODSUCURSAL = " & SucCodigo & " AND CODCOMPROBANTE", vcodcomprobantegeneraretif, EmpCodigo, True)
        End If
        If Debugger.IsAttached Then nomImpresora = "PrimoPDF"

        'CODIGO DE COMPROBANTE
        codFactura = objFuncion.ExecuteScalar("SELECT ISNULL(MAX(TC.CODCOMPROBANTE),0) FROM DETPC D INNER JOIN TIPOCOMPROBANTE TC ON TC.CODCOMPROBANTE = D.CODCOMPROBANTE WHERE IP = '" & IpMaquina & "' AND D.CODEMPRESA = " & EmpCodigo & " AND TC.REMISION = 1 AND TC.ELECTRONICO = 1 ")
        'LOGO
        vbinlogo = Principal.funcion.ExecuteScalar("SELECT MAX(ISNULL(CODLOGO, 0)) FROM DETPC D INNER JOIN TIPOCOMPROBANTE TC ON TC.CODCOMPROBANTE = D.CODCOMPROBANTE WHERE IP = '" & IpMaquina & "' AND D.CODEMPRESA = " & EmpCodigo & " AND TC.REMISION = 1 AND TC.ELECTRONICO = 1 ")
        vlogo = Principal.funcion.ExecuteScalar2("SELECT LOGOIMAGEN FROM LOGOS WHERE CODLOGO = " & vbinlogo)

        miInforme.DataSourceConnections.Clear()
        miInforme2.DataSourceConnections.Clear()


        If nomImpresora <> "" Then
            If vbinlogo = 0 Then
                If _venta <> 0 Then
                    miInforme2.SetDataSource(sentinf.ImpEntregaMercaderiaElectronico(path, EmpCodigo, EmpDescripcion, TextBox29.Text, TextBox35.Text, CLng(TextBox35.Tag), TextBox5.Text, nrotimbrado_reme, "", fechainciovalidez, finvigencia, "", codremision, Principal.SucursalTimbrado, "", Principal.SucCodigo, 1))
                ElseIf _transf <> 0 Then
                    miInforme2.SetDataSource(sentinf.ImpEntregaMercaderiaElectronico(path, EmpCodigo, EmpDescripcion, TextBox29.Text, TextBox35.Text, CLng(TextBox35.Tag), TextBox5.Text, nrotimbrado_reme, "", fechainciovalidez, finvigencia, "", codremision, Principal.SucursalTimbrado, "", Principal.SucCodigo, 2))
                End If
            Else
                If _venta <> 0 Then
                    miInforme.SetDataSource(sentinf.ImpEntregaMercaderiaElectronico2(path, EmpCodigo, EmpDescripcion, TextBox29.Text, TextBox35.Text, CLng(TextBox35.Tag), TextBox5.Text, nrotimbrado_reme, "", fechainciovalidez, finvigencia, "", codremision, Principal.SucursalTimbrado, "", Principal.SucCodigo, 1, vlogo))
                ElseIf _transf <> 0 Then
                    miInforme.SetDataSource(sentinf.ImpEntregaMercaderiaElectronico2(path, EmpCodigo, EmpDescripcion, TextBox29.Text, TextBox35.Text, CLng(TextBox35.Tag), TextBox5.Text, nrotimbrado_reme, "", fechainciovalidez, finvigencia, "", codremision, Principal.SucursalTimbrado, "", Principal.SucCodigo, 2, vlogo))
                End If
            End If
        Else
            Mensaje("No existe impresora asignada para la impresion")
            miInforme.Dispose()
            miInforme2.Dispose()
            Exit Sub
        End If

        If vbinlogo = 0 Then
            miInforme2.PrintOptions.PrinterName = nomImpresora

            miInforme2.PrintToPrinter(1, False, 0, 0)
        Else
            miInforme.PrintOptions.PrinterName = nomImpresora

            miInforme.PrintToPrinter(1, False, 0, 0)
        End If

        miInforme.Dispose()
        miInforme2.Dispose()
    End Sub

    Private Sub cmdBuscar_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdBuscar.Click
        BuscarXNumero()
    End Sub

    Public Sub buscar_producto()
        Dim Buscador As BuscarCodigo = New BuscarCodigo
        Dim Funcion As Funcion.Funcion = New Funcion.Funcion

        MdBuscador.Campo_clave_tablas = 0
        CodigoBus = "P.CODPRODUCTO"
        DescripcionBus = "RTRIM(P.DESPRODUCTO) + ' - '  + RTRIM(L.DESLINEA)"
        NumCodigoBus = "P.CODIGOBARRA"
        NombretablaBus = "PRODUCTOS P INNER JOIN LINEA L ON P.CODLINEA = L.CODLINEA"

        Buscador.sentencia_where = "P.CODEMPRESA = "
        Buscador.Text = "Producto"
        Buscador.ShowDialog()

        If Buscador.DialogResult = DialogResult.OK Then
            Dim temp As parametros
            temp = Buscador.ResultadoBusqueda
            MdBuscador.Campo_clave_tablas = temp.CodBuscar
        End If
        Buscador.Dispose()

    End Sub

    Public Sub BuscarXNumero()

        MdBuscador.Buscar_Tabla_Ultimo("REMISION R INNER JOIN TIPOCOMPROBANTE TC ON R.CODCOMPROBANTE = TC.CODCOMPROBANTE", "CONVERT(VARCHAR(10), R.FECHAENTREGA, 103)", "R.CODREMISION", "(RTRIM(R.NUMREMISION))", "Buscar Remision", "R.ESTADO <> 5 AND R.CODEMPRESA = ", "", "", "", "", "", "", "", "", "", "")

        If MdBuscador.Campo_clave_tablas <> "0" Then
            TextBox1.Text = MdBuscador.Campo_clave_tablas
            AsignarDataBindsBuscar(MdBuscador.Campo_clave_tablas)
        End If

    End Sub

    Public Sub Buscar_Tabla2(ByVal nombre_tabla As String, ByVal nombre_campo_descripcion As String, ByVal nombre_campo_codigo As String, ByVal nombre_campo_numcodigo As String, _
    Optional ByVal Titulo_Buscador As String = "", Optional ByVal sentencia_where As String = "", Optional ByVal group_by As String = "", Optional ByVal having As String = "", Optional ByVal opCampo1 As String = "", _
    Optional ByVal opCampo1Text As String = "", Optional ByVal opCampo2 As String = "", Optional ByVal opCampo2Text As String = "", Optional ByVal opCampo3 As String = "", Optional ByVal opCampo3Text As String = "", _
    Optional ByVal opCampo4 As String = "", Optional ByVal opCampo4Text As String = "", Optional ByVal PrimerasPalabras As String = "")

        '  Control para visuallizar el resultado de la operación del usuario
        Dim Buscador As BuscadoresGrilla = New BuscadoresGrilla
        MdBuscador.Campo_clave_tablas = 0
        MdBuscador.Campo_numero_tablas = 0
        MdBuscador.Campo_descripcion_tablas = 0
        MdBuscador.Campo1_clave = 0
        MdBuscador.Campo2_clave = 0
        MdBuscador.Campo3_clave = 0
        MdBuscador.Campo4_clave = 0

        CodigoBus = nombre_campo_codigo 'NombreCampCodigo
        NumCodigoBus = nombre_campo_numcodigo 'NombreCampNumCodigo
        DescripcionBus = nombre_campo_descripcion 'NombreCampDescripcion
        NombretablaBus = nombre_tabla 'NombreTabla

        Buscador.Titulo_Buscador = Titulo_Buscador
        Buscador.sentencia_where = sentencia_where
        Buscador.group_by = group_by
        Buscador.having = having

        Buscador.opCampo1 = opCampo1
        Buscador.opCampo2 = opCampo2
        Buscador.opCampo3 = opCampo3
        Buscador.opCampo4 = opCampo4

        Buscador.opCampo1Text = opCampo1Text
        Buscador.opCampo2Text = opCampo2Text
        Buscador.opCampo3Text = opCampo3Text
        Buscador.opCampo4Text = opCampo4Text

        Buscador.PrimerasPalabras = PrimerasPalabras

        Buscador.ShowDialog()

        If Buscador.DialogResult = DialogResult.OK Then

            Dim temp As parametros
            temp = Buscador.ResultadoBusqueda

            MdBuscador.Campo_clave_tablas = temp.CodigoBuscar
            MdBuscador.Campo_numero_tablas = temp.NumeroBuscar
            MdBuscador.Campo_descripcion_tablas = temp.DescripcionBuscar
            MdBuscador.Campo1_clave = temp.Campo1
            MdBuscador.Campo2_clave = temp.Campo2
            MdBuscador.Campo3_clave = temp.Campo3
            MdBuscador.Campo4_clave = temp.Campo4
        End If

        Buscador.Dispose()


    End Sub

#End Region

End Class
End Namespace

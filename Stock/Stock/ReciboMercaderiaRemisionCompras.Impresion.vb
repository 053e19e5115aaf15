Imports Funcion
Imports SentRecepcionMercaderias.RecepcionMercaderia
Imports SentRangoComprobanteDetalle
Imports System.Data.SqlClient
Imports CrystalDecisions.CrystalReports.Engine


Namespace Stock
Partial Public Class ReciboMercaderiaRemisionCompras
    Inherits System.Windows.Forms.Form

    Private canDecimales As Integer
    Dim existeCompro As Long
    Dim nroremision As Long

    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents Label23 As System.Windows.Forms.Label
    Friend WithEvents Label22 As System.Windows.Forms.Label
    Friend WithEvents TextBox22 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox21 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox20 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox19 As System.Windows.Forms.TextBox
    Friend WithEvents Label18 As System.Windows.Forms.Label
    Friend WithEvents Label17 As System.Windows.Forms.Label
    Friend WithEvents Label16 As System.Windows.Forms.Label
    Friend WithEvents Label15 As System.Windows.Forms.Label
    Friend WithEvents TextBox18 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox16 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox15 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox14 As System.Windows.Forms.TextBox
    Friend WithEvents Label57 As System.Windows.Forms.Label

    Private Sub TextBox5_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox5.Validated
        Dim mostrarComprobante As String
        Dim estado As Long
        Dim controlRecepcionP As Boolean = True
        Dim cantidadRecepcionP As Long = 0
        Dim cantidadRecepcionF As Long = 0
        Dim CantidadRemision As Integer

        If cmdGrabar.Enabled = True Then
            If TextBox4.Text = "" Then
                Mensaje("Debe ingresar el numero de Comprobante")
                TextBox3.Focus()
                Exit Sub
            End If
            Dim CodComprobante As Long
            CodComprobante = TextBox3.Tag

            existeCompro = sentFuncion.Validar_Tabla("CODCOMPRA", "COMPRAS", "NUMCOMPRA", TextBox4.Text, Principal.EmpCodigo & " AND FECHACOMPRA = '" & Replace(TextBox5.Text, "'", "''") & "' AND CODCOMPROBANTE = " & CodComprobante & "  ", "")
            TextBox1.Text = sentFuncion.Validar_Tabla("CODCOMPRA", "COMPRAS", "NUMCOMPRA", TextBox4.Text, Principal.EmpCodigo & " AND FECHACOMPRA = '" & Replace(TextBox5.Text, "'", "''") & "' AND CODCOMPROBANTE = " & CodComprobante & " ", "")
            dr = sentRecepcionMercaderia.drDetalleRemision2(Val(TextBox1.Text))

            If existeCompro = 0 Then
                dr.Close()
                Mensaje("No existe comprobante")
                TextBox4.Focus()
            Else
                estado = sentFuncion.Validar_Tabla("ESTADO", "COMPRAS", "CODCOMPRA", existeCompro, Principal.EmpCodigo, "")
                If estado = 1 Then
                    Mensaje("Este comprobante se encuentra anulado, no se puede entregar")
                    TextBox4.Text = ""
                    TextBox4.Focus()
                    dr.Close()
                    Exit Sub
                End If
                If dr.HasRows Then
                    Do While dr.Read()
                        If dr("CANTIDADCOMPRA") = dr("CANTIDADRECEPCION") Then
                            cantidadRecepcionF += 1
                        Else
                            cantidadRecepcionP += 1
                            controlRecepcionP = False
                        End If
                    Loop
                    dr.Close()
                Else
                    dr.Close()
                    controlRecepcionP = False
                End If

                CantidadRemision = sentFuncion.Validar_Tabla("CODCOMPRA", "REMISIONCOMPRAS", "CODCOMPRA", existeCompro, Principal.EmpCodigo, "")

                If controlRecepcionP = False Then
                    mostrarComprobante = TextBox1.Text
                    CargarDatosComprobante(mostrarComprobante)
                    DeshabilitarBotones()
                    TextBox4.Enabled = False
                    TextBox3.Enabled = False
                    TextBox5.Enabled = False
                    TextBox6.Focus()
                Else
                    Mensaje("Ese comprabante ya fue entregado en su totalidad")
                    TextBox4.Text = ""
                    TextBox4.Focus()
                End If
            End If
        Else
        End If
    End Sub

    Private Sub TextBox9_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox9.Validated
        Dim i As Integer
        Dim colrepetido As Integer = 0

        If TextBox9.Text <> "" Then
            EstadoDetalle = 2

            For i = 1 To detRecepcion.Rows.Count
                If detRecepcion.Rows(i - 1).Item("codigo") = TextBox9.Text Then
                    colrepetido = 1
                    Linea = i
                    Exit For
                End If
            Next

            If colrepetido = 0 Then
                Mensaje("Codigo no existe en el Comprobante")
                TextBox9.Focus()
                Exit Sub
            End If

            CargarLinea()
            Exit Sub
        End If
    End Sub

    Private Sub TextBox14_Validated(ByVal sender As Object, ByVal e As System.EventArgs)
        If TextBox14.Text = "" Or TextBox14.Text = "0" Then
            TextBox14.Text = "0"
            Exit Sub
        End If
        cmdGrabar.Enabled = True
        Mensaje(sentFuncion.validacion_codigo_tabla_dependiente(cmdGrabar, TextBox14, Label15, "CODLINEA", "LINEA", "DESLINEA", "NUMLINEA", Principal.EmpCodigo))

        cmdGrabar.Enabled = False
    End Sub

    Private Sub TextBox15_Validated(ByVal sender As Object, ByVal e As System.EventArgs)
        If TextBox15.Text = "" Or TextBox15.Text = "0" Then
            TextBox15.Text = "0"
            Exit Sub
        End If
        cmdGrabar.Enabled = True
        Mensaje(sentFuncion.validacion_codigo_tabla_dependiente(cmdGrabar, TextBox15, Label16, "CODLINEA", "LINEA", "DESLINEA", "NUMLINEA", Principal.EmpCodigo))

        cmdGrabar.Enabled = False
    End Sub

    Private Sub TextBox16_Validated(ByVal sender As Object, ByVal e As System.EventArgs)
        If TextBox16.Text = "" Or TextBox16.Text = "0" Then
            TextBox16.Text = "0"
            Exit Sub
        End If
        cmdGrabar.Enabled = True
        Mensaje(sentFuncion.validacion_codigo_tabla_dependiente(cmdGrabar, TextBox16, Label17, "CODRUBRO", "RUBRO", "DESRUBRO", "NUMRUBRO", Principal.EmpCodigo))
        cmdGrabar.Enabled = False
    End Sub

    Private Sub TextBox18_Validated(ByVal sender As Object, ByVal e As System.EventArgs)
        If TextBox18.Text = "" Or TextBox18.Text = "0" Then
            TextBox18.Text = "0"
            Exit Sub
        End If
        cmdGrabar.Enabled = True
        Mensaje(sentFuncion.validacion_codigo_tabla_dependiente(cmdGrabar, TextBox18, Label18, "CODRUBRO", "RUBRO", "DESRUBRO", "NUMRUBRO", Principal.EmpCodigo))
        cmdGrabar.Enabled = False
    End Sub

    Private Sub TextBox19_Validated(ByVal sender As Object, ByVal e As System.EventArgs)
        If TextBox19.Text = "" Or TextBox19.Text = "0" Then
            TextBox19.Text = "0"
            Exit Sub
        End If
        cmdGrabar.Enabled = True
        Mensaje(sentFuncion.validacion_codigo_tabla_dependiente(cmdGrabar, TextBox19, Label22, "CODCOMPROBANTE", "TIPOCOMPROBANTE", "DESCOMPROBANTE", "NUMTIPOCOMPRO", Principal.EmpCodigo))
        If Not TextBox19.Tag = 0 Then
            Label22.Text = sentFuncion.Descripcion_Tabla("DESCOMPROBANTE", "TIPOCOMPROBANTE", "NUMTIPOCOMPRO", TextBox19.Text, Principal.EmpCodigo)
        End If
        cmdGrabar.Enabled = False
    End Sub

    Private Sub TextBox21_Validated(ByVal sender As Object, ByVal e As System.EventArgs)
        If TextBox21.Text = "" Or TextBox21.Text = "0" Then
            TextBox21.Text = "0"
            Exit Sub
        End If
        cmdGrabar.Enabled = True
        Mensaje(sentFuncion.validacion_codigo_tabla_dependiente(cmdGrabar, TextBox21, Label23, "CODCOMPROBANTE", "TIPOCOMPROBANTE", "DESCOMPROBANTE", "NUMTIPOCOMPRO", Principal.EmpCodigo))
        If Not TextBox21.Tag = 0 Then
            Label23.Text = sentFuncion.Descripcion_Tabla("DESCOMPROBANTE", "TIPOCOMPROBANTE", "NUMTIPOCOMPRO", TextBox21.Text, Principal.EmpCodigo)
        End If
        cmdGrabar.Enabled = True
    End Sub

    Private Sub TextBox20_Validated(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim CodComprobante As Long

        If TextBox20.Text = "" Or TextBox20.Text = "0" Then
            TextBox20.Text = "0"
            Exit Sub
        End If
        If TextBox19.Text = "" Or TextBox19.Text = "0" Then
            Mensaje("Debe ingresar el numero de Comprobante")
            TextBox19.Focus()
            Exit Sub
        End If

        CodComprobante = TextBox19.Tag

        existeCompro = sentFuncion.Validar_Tabla("CODVENTA", "VENTAS", "NUMVENTA", TextBox20.Text, Principal.EmpCodigo & " AND CODCOMPROBANTE = " & CodComprobante & " ", "")

        If existeCompro = 0 Then
            Mensaje("Comprobante de Ventas no Existe")
            TextBox20.Text = ""
            TextBox19.Focus()
            Exit Sub
        Else
            TextBox20.Tag = existeCompro
            Exit Sub
        End If
    End Sub

    Private Sub TextBox22_Validated(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim CodComprobante As Long

        If TextBox22.Text = "" Or TextBox22.Text = "0" Then
            TextBox22.Text = "0"
            Exit Sub
        End If
        If TextBox21.Text = "" Or TextBox21.Text = "0" Then
            Mensaje("Debe ingresar el numero de Comprobante")
            TextBox21.Focus()
            Exit Sub
        End If

        CodComprobante = TextBox21.Tag

        existeCompro = sentFuncion.Validar_Tabla("CODVENTA", "VENTAS", "NUMVENTA", TextBox22.Text, Principal.EmpCodigo & " AND CODCOMPROBANTE = " & CodComprobante & " ", "")

        If existeCompro = 0 Then
            Mensaje("Comprobante de Ventas no Existe")
            TextBox22.Text = ""
            TextBox21.Focus()
            Exit Sub
        Else
            TextBox22.Tag = existeCompro
            Exit Sub
        End If
    End Sub

    Private Sub TextBox17_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox17.Validated
        If cmdGrabar.Enabled = True Then
            If TextBox17.Text.Length = 0 Then
                Exit Sub
            End If
            Label31.Text = ""
            TextBox17.Tag = sentFuncion.Validar_Tabla("CODSUCURSAL", "SUCURSAL", "NUMSUCURSAL", TextBox17.Text, Principal.EmpCodigo, "")
            If TextBox17.Tag = 0 Then
                Mensaje("Codigo no existe...Verifique!!!")
                TextBox17.Focus()
            Else
                Label31.Text = sentFuncion.Descripcion_Tabla("DESSUCURSAL", "SUCURSAL", "CODSUCURSAL", TextBox17.Tag, Principal.EmpCodigo)
            End If
        End If
    End Sub

    Private Sub TextBox29_Validated(ByVal sender As Object, ByVal e As System.EventArgs)
        If cmdGrabar.Enabled = True Then
            If TextBox29.Tag = 0 Then
                Exit Sub
            End If

            If sentFuncion.Validar_NumCodigo("NUMREMISION", "REMISION", _
                                               "NUMREMISION = '" & Replace(TextBox29.Text.Trim, "'", "''") & "' " & _
                                               " AND FECHAENTREGA = '" & Replace(TextBox30.Text, "'", "''") & "' " & _
                                               "and CODSUCURSAL = " & Principal.SucCodigo & " and CODEMPRESA = ", Principal.EmpCodigo) Then

                Mensaje("El número de Remisión generado ya existe")
            Else
                TextBox30.Focus()
            End If

        End If
    End Sub

    Private Sub TextBox30_Validated(ByVal sender As Object, ByVal e As System.EventArgs)
        TextBox31.Text = TextBox30.Text
        If RTrim(TextBox30.Text) = "" Then
            Mensaje("Ingrese la Fecha de Remisión")
            TextBox30.Focus()
        Else
            If cmdGrabar.Enabled = True Then
                If TextBox29.Tag = 0 Then
                    Exit Sub
                End If
                TextBox31.Focus()
            End If
        End If
    End Sub

    Private Sub TextBox31_Validated(ByVal sender As Object, ByVal e As System.EventArgs)
        If RTrim(TextBox31.Text) = "" Then
            TextBox31.Text = TextBox30.Text
        End If
    End Sub


    Private Sub TextBox35_Validated(ByVal sender As Object, ByVal e As System.EventArgs)
        Mensaje(sentFuncion.validacion_codigo_tabla_dependiente(cmdGrabar, TextBox35, Label57, "CODCOMPROBANTE", "TIPOCOMPROBANTE", "DESCOMPROBANTE", "NUMTIPOCOMPRO", Principal.EmpCodigo))
        If TextBox35.Text.Length > 0 Then
            If Not TextBox35.Tag = 0 Then
                Label57.Text = sentFuncion.Descripcion_Tabla("DESCOMPROBANTE", "TIPOCOMPROBANTE", "NUMTIPOCOMPRO", TextBox35.Text, Principal.EmpCodigo)
                If Label57.Text = "" Then
                    Mensaje("Este comprobante no tiene un rango de numero asignado")
                    TextBox35.Tag = 0
                    TextBox35.Text = ""
                    Label57.Text = ""
                    TextBox35.Focus()
                End If
            End If
        End If
    End Sub

    Private Sub TxtMoneda4_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtMoneda4.Validated
        dr = sentRecepcionMercaderia.Producto_Compras(Val(TextBox9.Tag), TextBox1.Text)
        Dim temp As Decimal
        Dim temp2 As Decimal
        Dim cant1 As Decimal
        Dim cant2 As Decimal
        temp = CType(aux4.Text, Decimal)
        temp2 = CType(aux3.Text, Decimal)
        cant2 = temp + temp2

        If TxtMoneda3.Text = "" Then
            TxtMoneda3.Text = 0
        Else
            Do While dr.Read
                ' Asigno los datos de la lectura a los controles correspondientes
                TxtMoneda3.Text = dr("CANTIDADCOMPRA")
                TxtMoneda3.TextoSQL(TxtMoneda3.Text)
            Loop
            cant1 = CType(TxtMoneda3.Text, Decimal)

            If cant1 < cant2 Then
                Mensaje("No puede Recibir mas de lo que compro...Verifique!!!")
                TxtMoneda4.Focus()
            End If
        End If
        dr.Close()
        aux4.Text = TxtMoneda4.Text
    End Sub

    Private Sub ImprimirComprobante2()
        Dim dialogo As New frmMensaje
        dialogo.lblMensaje.Text = "Desea imprimir este Comprobante"
        dialogo.ShowDialog()
        If dialogo.DialogResult = DialogResult.Yes Then
            If Not nomImpresora = "" Then
                GoTo pasoprueba
            End If
            'Obtenemos el nombre de la impresora
            Try
                dr = sentdetpc.Ultimo(Val(TextBox29.Tag), Principal.IpMaquina, Principal.EmpCodigo, Principal.SucCodigo)
                Try
                    ' Recorremos el dr para obtener los datos
                    Do While dr.Read()
                        nomImpresora = dr("impresora")
                    Loop
                Catch ex As Exception
                    Throw
                Finally
                    dr.Close()
                End Try
            Catch ex As Exception
                Mensaje(ex.Message)
                dialogo.Dispose()
                Exit Sub
            End Try
pasoprueba:
            If nomImpresora = "" Then
                Mensaje("No ha seleccionado una impresora")
            Else
                traerdatosempresa()
                ImpEntrega2(nomImpresora)
            End If
        End If
        dialogo.Dispose()
    End Sub

    Public Sub ImpEntrega2(ByVal nomImpresora As String)
        Dim appath As String
        Dim sist As New Funcion.Sistema()
        Dim miInformes As New SentInformes.Informes
        Dim imp03 As Object = New impNotaRemisionActual

        For c As Integer = 1 To 3

            'archivo donde se encuentra el reporte

            appath = sist.AppPath(False)

            Try


                'obtener la ruta y quitar bin/debug
                Dim dir As String = appath.Substring(appath.Length - 3, 3)
                If dir = "bin" Then
                    appath = appath.Substring(0, appath.Length - 4)

                End If


            Finally

            End Try
            appath &= "\DsBalance.xsd"

            imp03.PrintOptions.PrinterName = nomImpresora
            imp03.PrintToPrinter(1, False, 0, 0)
        Next
    End Sub

    Private Sub ImprimirComprobante()
        Dim dialogo As New frmMensaje
        dialogo.lblMensaje.Text = "Desea imprimir este Comprobante"
        dialogo.ShowDialog()
        If dialogo.DialogResult = DialogResult.Yes Then
            'Obtenemos el nombre de la impresora
            nomImpresora = ""
            If nomImpresora = "" Then
                Try
                    dr = sentdetpc.Ultimo(TextBox35.Tag, Principal.IpMaquina, Principal.EmpCodigo, Principal.SucCodigo)
                    Try
                        ' Recorremos el dr para obtener los datos
                        Do While dr.Read()
                            nomImpresora = dr("impresora")
                        Loop
                    Catch ex As Exception
                        Throw
                    Finally
                        dr.Close()
                    End Try
                Catch ex As Exception
                    Mensaje(ex.Message)
                    dialogo.Dispose()
                    Exit Sub
                End Try
            End If
            If nomImpresora = "" Then
                Mensaje("No ha seleccionado una impresora")
            Else
                ImpRecepcion(nomImpresora)
            End If
        End If
        dialogo.Dispose()
    End Sub

    Private Sub MostrarReporte()
        Dim tipoReporte As Byte
        tipoReporte = 1

        ' Cree una instancia de la pantalla contenedora de reportes
        Ver = New VerInformes
        'Creo una instancia del rep que voy a mostrar

        reporte = New Reportes.ReporteRemisionCompra

        condiciones = ""

        condiciones = condiciones & " AND NUMREMISION = '" & Replace(TextBox29.Text, "'", "''") & "'"

        reporte.SetDataSource(informe.infControlCargaRemisionCompra(1, "", "", canDecimales, TextBox17.Text, Label31.Text, TextBox17.Text, Label31.Text, _
                                     TextBox2.Text, Label9.Text, TextBox2.Text, Label9.Text, _
                                     TextBox3.Text, Label20.Text, TextBox3.Text, Label20.Text, _
                                     TextBox29.Text, TextBox29.Text, "", "", "", "", TextBox30.Text, TextBox31.Text, condiciones, _
                                     tipoReporte))


        Ver.MyCrystalReportViewer1.DisplayGroupTree = False
        Ver.MyCrystalReportViewer1.ReportSource = reporte
        Ver.WindowState = FormWindowState.Maximized
        Ver.Show()
    End Sub

    Public Sub ImpRecepcion(ByVal nomImpresora As String)
        Dim appath As String
        Dim sist As New Funcion.Sistema()
        Dim miInformes As New SentInformes.Informes
        Dim imp03 As New impNotaRemisionActual

        'archivo donde se encuentra el reporte

        appath = sist.AppPath(False)
        Try


            'obtener la ruta y quitar bin/debug
            Dim dir As String = appath.Substring(appath.Length - 3, 3)
            If dir = "bin" Then
                appath = appath.Substring(0, appath.Length - 4)

            End If


        Finally

        End Try
        appath &= "\DsBalance.xsd"
        'Pasando los parametros al .rpt
        'Asigno los datos a los formularios del reporte
        imp03.SetDataSource(miInformes.ImprimirRemisionCompras(appath, Principal.EmpCodigo, Principal.EmpDescripcion, TextBox29.Text.Trim, TextBox35.Text, Val(TextBox3.Tag), TextBox30.Text, _
                                                               nroremision))

        imp03.PrintOptions.PrinterName = nomImpresora
        imp03.PrintToPrinter(1, False, 0, 0)
    End Sub


    Private Sub cmdBuscar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdBuscar.Click
        BuscarXNumero()
    End Sub

    Public Sub buscar_producto() 'Para Busqueda con el Buscador
        Dim buscador As New BuscarCodigo
        Dim conexion As New Funcion.Funcion

        Campo_clave_tablas = 0

        'Verificar todos los iguales para verificar los campos y las tablas
        CodigoBus = "P.CODPRODUCTO"
        DescripcionBus = "RTRIM(P.DESPRODUCTO) + ' - '  + RTRIM(L.DESLINEA)"

        NumCodigoBus = "P.CODIGOBARRA"
        NombretablaBus = "PRODUCTOS P INNER JOIN LINEA L ON P.CODLINEA = L.CODLINEA"


        'y ver si esta el codigo de empresa o no, e incrementar en 1 al
        'final de la cadena si no esta.
        buscador.sentencia_where = "P.CODEMPRESA = "

        buscador.Text = "Producto"


        buscador.ShowDialog()
        If buscador.DialogResult = Windows.Forms.DialogResult.OK Then
            Dim miPar As parametros
            miPar = buscador.ResultadoBusqueda
            Campo_clave_tablas = miPar.CodBuscar
        End If
        buscador.Dispose()
    End Sub

    Public Sub BuscarXNumero()
        Buscar_Tabla_Ultimo("REMISIONCOMPRAS",
                            "CONVERT(VARCHAR(10), FECHARECEPCION, 103)",
                            "CODREMISIONCOMPRA",
                            "(RTRIM(NUMREMISION)" & "/* + ' - ' + CASE MODALIDADPAGO WHEN 0 THEN 'CONTADO' WHEN 1 THEN 'CREDITO' END*/)",
                            "Buscar Compra",
                            "ISNULL(ESTADO,0) <> 5 AND CODEMPRESA = ",
                            "", "", "", "", "", "", "", "", "", "")

        If Not Campo_clave_tablas = "0" Then
            TextBox1.Text = Campo_clave_tablas
            AsignarDataBindsBuscar(Campo_clave_tablas)
        End If
    End Sub


End Class
End Namespace

Imports Funcion.ModFunciones
Imports vb = Microsoft.VisualBasic
Imports System.Data.SqlClient

Namespace Stock
Partial Public Class ReposicionNuevo
    Inherits System.Windows.Forms.Form

    Private Sub TextBox3_Validated(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox3.Validated
        Mensaje(Principal.funcion.validacion_codigo_tabla_dependiente(Me.cmdGrabar, TextBox3, Label5, "CODCOMPROBANTE", "TIPOCOMPROBANTE", "DESCOMPROBANTE", "NUMTIPOCOMPRO", CStr(Principal.EmpCodigo)), WinPopup1)
        If Me.cmdGrabar.Enabled = True And TextBox3.ReadOnly = False Then
            If (TextBox3.Tag = 0) = False Then
                nomImpresora = ""
                Try
                    nomImpresora = Principal.funcion.Descripcion_Tabla("IMPRESORA", "DETPC", "CODSUCURSAL = " & TextBox2.Tag & " AND CODCOMPROBANTE = " & TextBox3.Tag & " AND IP", Principal.IpMaquina, Principal.EmpCodigo)
                    If Me.cmdGrabar.Text = "&Grabar" Then
                        If Principal.funcion.Validar_Tabla_cod_string("ULTIMO", "DETPC", "CODSUCURSAL = " & TextBox2.Tag & " AND CODCOMPROBANTE = " & TextBox3.Tag & " AND IP", Principal.IpMaquina, CStr(Principal.EmpCodigo)) = True Then
                            TextBox4.Text = Principal.funcion.Descripcion_Tabla("ULTIMO", "DETPC", "CODSUCURSAL = " & TextBox2.Tag & " AND CODCOMPROBANTE = " & TextBox3.Tag & " AND IP", Principal.IpMaquina, Principal.EmpCodigo)
                        Else
                            TextBox4.Text = ""
                        End If
                        If TextBox4.Text <> "" Then
                            TextBox4.Text = Val(TextBox4.Text) + 1
                            If Val(TextBox4.Text) > Principal.funcion.Validar_Tabla("RANGO2", "DETPC", "CODSUCURSAL = " & TextBox2.Tag & " AND CODCOMPROBANTE = " & TextBox3.Tag & " AND IP", Principal.IpMaquina, CStr(Principal.EmpCodigo)) Then
                                TextBox4.Text = ""
                            End If
                        End If
                    End If
                Catch
                    Mensaje("Ha ocurrido un error con el nombre de impresora y el último número de comprobante", WinPopup1)
                    nomImpresora = ""
                    TextBox3.Tag = 0
                    TextBox3.Text = ""
                    Label5.Text = ""
                    TextBox4.Text = ""
                Finally
                    If TextBox4.Text = "" Then
                        Mensaje("Este comprobante no tiene un rango de número asignado", WinPopup1)
                        nomImpresora = ""
                        TextBox3.Tag = 0
                        TextBox3.Text = ""
                        Label5.Text = ""
                        TextBox4.Text = ""
                        TextBox3.Focus()
                    ElseIf nomImpresora = "" Or nomImpresora = "0" Then
                        Mensaje("Esta maquina no tiene definida una impresora válida", WinPopup1)
                    Else
                        Dim objImpresora As New System.Drawing.Printing.PrintDocument
                        objImpresora.PrinterSettings.PrinterName = nomImpresora
                        If Not objImpresora.PrinterSettings.IsValid Then
                            Mensaje("La impresora especificada no es válida", WinPopup1)
                            nomImpresora = ""
                        End If
                        objImpresora.Dispose()
                    End If
                End Try
            Else
                nomImpresora = ""
                TextBox4.Text = ""
            End If
        End If
    End Sub

    Private Sub _Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Fecha1.Validated
    End Sub
    Private Sub TextBox5_Validated(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox5.Validated
        Mensaje(Principal.funcion.validacion_codigo_tabla_dependiente(Me.cmdGrabar, TextBox5, Label9, "CODMONEDA", "MONEDA", "DESMONEDA", "NUMMONEDA", CStr(Principal.EmpCodigo)), WinPopup1)
        If Me.cmdGrabar.Enabled = True Then
            If TextBox5.Text = "" Then
                MonedaPredeterminada()
            Else
                MonedaCotizacion()
            End If
        End If
    End Sub

    Private Sub TextBox6_Validated(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox6.Validated
        If Not TextBox6.Text = "" Then
            TextBox6.Tag = Principal.funcion.Validar_Tabla("CODPRODUCTO", "PRODUCTOS", "CODIGOBARRA", TextBox6.Text, CStr(Principal.EmpCodigo) & " AND PRODUCTOACTIVO = 1")
            manejavenc = Principal.funcion.Validar_Tabla("MANEJAVENC", "PRODUCTOS", "CODIGOBARRA", TextBox6.Text, EmpCodigo & "AND PRODUCTOACTIVO = 1")
            If Not Val(TextBox6.Tag) = 0 Then
                If manejavenc = 0 Then
                    Fecha3.ReadOnly = True
                    TextBox36.ReadOnly = True
                Else
                    Fecha3.ReadOnly = False
                    TextBox36.ReadOnly = False
                End If
                dtDatos = Me.JalvoTec.ProductoDatos(Val(TextBox6.Tag))
                TextBox7.Text = dtDatos.Rows(0)("DESPRODUCTO")
                TextBox7.Tag = dtDatos.Rows(0)("CODMONEDA")
                DecimalCotizacionProducto()
                CotizacionMonedaProducto()
                TxtMoneda18.Text = CDec(dtDatos.Rows(0)("ULTIMOCOSTO"))
                TxtMoneda8.Text = CDec(dtDatos.Rows(0)("COSTOPP"))
                TxtMoneda18.TextoSQL(TxtMoneda18.Text)
                TxtMoneda8.TextoSQL(TxtMoneda8.Text)
                Dim decimalU As Decimal = CDec(TxtMoneda18.Text)
                Dim decimalP As Decimal = CDec(TxtMoneda8.Text)
                If TextBox7.Tag <> TextBox5.Tag Then
                    Dim cotProd As Decimal = CDec(TxtMoneda15.Text)
                    Dim dotOperacion As Decimal = CDec(TxtMoneda1.Text)
                    decimalU = (decimalU * cotProd) / dotOperacion
                    decimalP = (decimalP * cotProd) / dotOperacion
                End If
                TxtMoneda4.TextoSQL(CStr(decimalU))
                TxtMoneda8.TextoSQL(CStr(decimalP))
            Else
                Mensaje("El codigo de producto no existe", WinPopup1)
                LimpiarDetalle()
                TextBox6.Focus()
            End If
        Else
            LimpiarDetalle()
            Me.cmdGrabar.Focus()
        End If

    End Sub

    Private Sub TxtMoneda3_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtMoneda3.Validated
        If TxtMoneda3.Text = "" Or TxtMoneda4.Text = "" Then Exit Sub
        Dim res As Decimal
        Dim dcantidad As Decimal = CDec(TxtMoneda3.Text)
        If Me.cmdGrabar.Enabled = True Then
            Dim dprecio As Decimal = CDec(TxtMoneda4.Text)
            res = dcantidad * dprecio
            TxtMoneda5.TextoSQL(CStr(Math.Round(CDec(res), CInt(Candecimales))))
        End If


    End Sub

    Private Sub ImprimirComprobantePos()
        reporte = New Reportes.impOrdenReposicionPos
        reporte.SetDataSource(informe.ImpOrdenReposicionPos(Val(TextBox8.Text), Candecimales))
        ver = New VerInformes
        ver.MyCrystalReportViewer1.DisplayGroupTree = False
        ver.MyCrystalReportViewer1.ReportSource = reporte
        ver.WindowState = FormWindowState.Maximized
        ver.Show()
    End Sub
    Private Sub ImprimirComprobanteNeg()
        If MsgBox("¿Desea imprimir los excesos a nivel Cadena?", MsgBoxStyle.YesNo + MsgBoxStyle.Question, "Reposicion") = MsgBoxResult.Yes Then
            reporte = New Reportes.impOrdenReposicionNeg
            reporte.SetDataSource(informe.ImpOrdenReposicionNeg(Val(TextBox8.Text), Candecimales))
            ver = New VerInformes
            ver.MyCrystalReportViewer1.DisplayGroupTree = False
            ver.MyCrystalReportViewer1.ReportSource = reporte
            ver.WindowState = FormWindowState.Maximized
            ver.Show()
        End If
    End Sub

    Public Sub Imprimir_Transferencia()
        Dim sentInformes As New SentInformes.Informes
        If MsgBox("¿Desea imprimir las Transferencias a ser generadas por Reposicion Automatica?", MsgBoxStyle.YesNo + MsgBoxStyle.Question, "Reposicion") = MsgBoxResult.Yes Then
            Dim info As Object
            info = New Reportes.infATransferirRep
            info.SetDataSource(sentInformes.infTransferenciasArealizar(Val(TextBox8.Text)))
            Dim ver As New VerInformes
            ver.MyCrystalReportViewer1.DisplayGroupTree = False
            ver.MyCrystalReportViewer1.ReportSource = info
            ver.WindowState = FormWindowState.Maximized
            ver.Show()
        End If
    End Sub

    Public Sub Imprimir_DetReposicion()
        Dim sentInformes As New SentInformes.Informes
        If MsgBox("¿Desea imprimir el detalle de las sucursales de esta reposicion?", MsgBoxStyle.YesNo + MsgBoxStyle.Question, "Reposicion") = MsgBoxResult.Yes Then
            Dim info As Object
            info = New Reportes.infPedidoOrdenReposicion
            info.SetDataSource(sentInformes.infPedidoReposicionNuevo(TextBox4.Tag, TextBox4.Text, Fecha1.FechaCadena, TextBox13.Text & "-" & Label29.Text))
            Dim ver As New VerInformes
            ver.MyCrystalReportViewer1.DisplayGroupTree = False
            ver.MyCrystalReportViewer1.ReportSource = info
            ver.WindowState = FormWindowState.Maximized
            ver.Show()
        End If

    End Sub

    Public Sub Imprimir_Areponer()
        Dim sentInformes As New SentInformes.Informes
        Dim info As Object
        info = New Reportes.infARecibirRep
        info.SetDataSource(sentInformes.infTransferenciasArecibir(Val(TextBox8.Text)))
        Dim ver As New VerInformes
        ver.MyCrystalReportViewer1.DisplayGroupTree = False
        ver.MyCrystalReportViewer1.ReportSource = info
        ver.WindowState = FormWindowState.Maximized
        ver.Show()
    End Sub

    Public Sub Imprimir_Informe()
        Dim sentInformes As New SentInformes.Informes
        Dim info As Object
        info = New Reportes.infReposicionPositivo
        info.SetDataSource(sentInformes.infReposicionPositivo(Fecha2.FechaCadena, Fecha4.FechaCadena, TextBox10.Text.Trim(), Label29.Text, condicionesVentas))
        Dim ver As New VerInformes
        ver.MyCrystalReportViewer1.DisplayGroupTree = False
        ver.MyCrystalReportViewer1.ReportSource = info
        ver.WindowState = FormWindowState.Maximized
        ver.Show()
    End Sub

    Public Sub CargarDetalle()
        detReposicion.Rows.Clear()
        Dim datos As DataTable
        datos = Me.JalvoTec.DsRecorrerDetalle(Val(TextBox8.Text), CType(TextBox2.Tag, Long))
        LimpiarDetalle()
        Dim i As Integer
        Try
            For i = 0 To datos.Rows.Count - 1
                TextBox6.Tag = datos.Rows(i)("CODPRODUCTO")
                TextBox6.Text = datos.Rows(i)("CODIGO")
                TextBox7.Text = datos.Rows(i)("DESCRIPCION")
                TextBox7.Tag = datos.Rows(i)("CODMONEDA")
                Fecha3.Text = datos.Rows(i)("VENCIMIENTO")
                TextBox36.Text = datos.Rows(i)("LOTE")
                DecimalCotizacionProducto()
                CotizacionMonedaProducto()
                TxtMoneda3.Text = CDec(datos.Rows(i)("CANTIDAD"))
                TxtMoneda4.Text = CDec(datos.Rows(i)("COSTOULTIMO"))
                TxtMoneda18.Text = CDec(datos.Rows(i)("COSTOULTIMO"))
                TxtMoneda8.Text = CDec(datos.Rows(i)("COSTOPROMEDIO"))
                TxtMoneda5.Text = Math.Round(CDec(datos.Rows(i)("CANTIDAD")) * CDec(datos.Rows(i)("COSTOULTIMO")), CInt(Candecimales))
                TxtMoneda7.Text = CDec(datos.Rows(i)("VENTADIA"))
                TxtMoneda10.Text = 0
                TxtMoneda3.TextoSQL(TxtMoneda3.Text)
                TxtMoneda4.TextoSQL(TxtMoneda4.Text)
                TxtMoneda18.TextoSQL(TxtMoneda18.Text)
                TxtMoneda8.TextoSQL(TxtMoneda8.Text)
                TxtMoneda5.TextoSQL(TxtMoneda5.Text)
                TxtMoneda7.TextoSQL(TxtMoneda7.Text)
                TxtMoneda10.TextoSQL(TxtMoneda10.Text)
                MakeDataSet()
                LimpiarDetalle()
            Next
        Finally
            MakeDataStyle()
            dgDetalle.DataSource = detReposicion
            If detReposicion.Rows.Count Then
                Dim dx As New DataGridCell(detReposicion.Rows.Count - 1, 0)
                dgDetalle.CurrentCell = dx
            Else
                dgDetalle.TableStyles.Clear()
                dgDetalle.DataSource = Nothing
            End If
        End Try
        cmdNuevo.Focus()
    End Sub

End Class

End Namespace

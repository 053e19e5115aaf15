Imports System.IO

Namespace Stock
Partial Public Class MDIStock2
    Inherits MetroFramework.Forms.MetroForm

    Private Sub PorCantidadToolStripMenuItem4_Click(sender As Object, e As EventArgs) Handles PorCantidadToolStripMenuItem4.Click
        Dim buscar As New RankingTransferenciaCantidad
        ModuloCodigo = "Ranking de Transferencia por Cantidad"
        If sentFuncion.Entrar_OpciondeMenu(UsuCodigo, ModuloCodigo, EmpCodigo, NumSistemas) = False Then
            MsgBox("Acceso Denegado", MsgBoxStyle.Critical, "Control de Acceso")
            Exit Sub
        End If
        AbreForm(buscar)
        If Not sentFuncion.Otorgarpermisos_reportes(ModuloCodigo, NumSistemas, UsuCodigo, "MODULOS", "USUARIO", "SISTEMAS", "MODULOUSUARIO", buscar.cmdMostrar, EmpCodigo) Then
            MsgBox("Usuario no tiene Permiso", MsgBoxStyle.Information, "Error")
            Exit Sub
        End If
    End Sub

    Private Sub AProveedorToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles AProveedorToolStripMenuItem.Click
        Dim buscar As New RangoResumenCompras
        ModuloCodigo = "Resumen de Compras a Proveedor"
        If sentFuncion.Entrar_OpciondeMenu(UsuCodigo, ModuloCodigo, EmpCodigo, NumSistemas) = False Then
            MsgBox("Acceso Denegado", MsgBoxStyle.Critical, "Control de Acceso")
            Exit Sub
        End If
        AbreForm(buscar)
        If Not sentFuncion.Otorgarpermisos_reportes(ModuloCodigo, NumSistemas, UsuCodigo, "MODULOS", "USUARIO", "SISTEMAS", "MODULOUSUARIO", buscar.cmdMostrar, EmpCodigo) Then
            MsgBox("Usuario no tiene Permiso", MsgBoxStyle.Information, "Error")
            Exit Sub
        End If
    End Sub

    Private Sub PorClienteToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles PorClienteToolStripMenuItem.Click
        Dim buscar As New RangoResumenVentaCliente
        ModuloCodigo = "Resumen de Ventas por Cliente"
        If sentFuncion.Entrar_OpciondeMenu(UsuCodigo, ModuloCodigo, EmpCodigo, NumSistemas) = False Then
            MsgBox("Acceso Denegado", MsgBoxStyle.Critical, "Control de Acceso")
            Exit Sub
        End If
        AbreForm(buscar)
        If Not sentFuncion.Otorgarpermisos_reportes(ModuloCodigo, NumSistemas, UsuCodigo, "MODULOS", "USUARIO", "SISTEMAS", "MODULOUSUARIO", buscar.cmdMostrar, EmpCodigo) Then
            MsgBox("Usuario no tiene Permiso", MsgBoxStyle.Information, "Error")
            Exit Sub
        End If
    End Sub

    Private Sub PedidosPorEnvíoToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles PedidosPorEnvíoToolStripMenuItem.Click
        Dim entrar As New frmPedidosPorEnvio
        AbreForm(entrar)
    End Sub

    Private Sub RecorridoDelVendedorToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles RecorridoDelVendedorToolStripMenuItem.Click
        Dim entrar As New frmPedidosPorRecorrido
        AbreForm(entrar)
    End Sub

    Private Sub NotificaciónDePedidosToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles NotificaciónDePedidosToolStripMenuItem.Click
        Dim entrar As New frmPedidosPorRecorrido
        AbreForm(entrar)
    End Sub

    Private Sub PedidosPorEnvíoToolStripMenuItem1_Click(sender As Object, e As EventArgs) Handles PedidosPorEnvíoToolStripMenuItem1.Click
        Dim entrar As New frmPedidosPorEnvio
        AbreForm(entrar)
    End Sub

    Private Sub RecorridoDelVendedorToolStripMenuItem1_Click(sender As Object, e As EventArgs) Handles RecorridoDelVendedorToolStripMenuItem1.Click
        Dim entrar As New frmPedidosPorRecorrido
        AbreForm(entrar)
    End Sub

    Private Sub VentasPorEnvíoToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles VentasPorEnvíoToolStripMenuItem.Click
        Dim entrar As New frmVentasPorEnvio
        AbreForm(entrar)
    End Sub

    Private Sub RecorridoDelVendedorToolStripMenuItem2_Click(sender As Object, e As EventArgs) Handles RecorridoDelVendedorToolStripMenuItem2.Click
        Dim entrar As New frmVentasPorRecorrido
        AbreForm(entrar)
    End Sub

    Private Sub NotificaciónDeVentasToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles NotificaciónDeVentasToolStripMenuItem.Click
        Dim entrar As New frmVentasPorRecorrido
        AbreForm(entrar)
    End Sub

    Private Sub NotificaciónToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles NotificaciónToolStripMenuItem.Click
        Dim entrar As New Notificaciones
        AbreForm(entrar)
    End Sub

    Private Sub CensoToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles CensoToolStripMenuItem.Click
        Dim buscar As New RangoCenso
        AbreForm(buscar)
    End Sub

    Private Sub ToolStripMenuItem3_Click(sender As Object, e As EventArgs) Handles ToolStripMenuItem3.Click
        Dim i As Integer
        For i = 0 To Me.MdiChildren.Length - 1
            Me.MdiChildren(0).Close()
        Next
        Me.Refresh()
    End Sub

    Private Sub ToolStripMenuItem5_Click(sender As Object, e As EventArgs) Handles ToolStripMenuItem5.Click
        Me.LayoutMdi(System.Windows.Forms.MdiLayout.Cascade)
    End Sub

    Private Sub ToolStripMenuItem7_Click(sender As Object, e As EventArgs) Handles ToolStripMenuItem7.Click
        Me.LayoutMdi(MdiLayout.TileHorizontal)
    End Sub

    Private Sub ToolStripMenuItem8_Click(sender As Object, e As EventArgs) Handles ToolStripMenuItem8.Click
        Me.LayoutMdi(MdiLayout.TileVertical)
    End Sub

    Private Sub ToolStripMenuItem10_Click(sender As Object, e As EventArgs) Handles ToolStripMenuItem10.Click
        Try
            Try
                Dim sentSistema As New Funcion.Sistema
                Dim FileName As String = sentSistema.AppPath(False) & "\ELRIVO.HLP"
                If File.Exists(FileName) Then
                    Shell("C:\WINDOWS\winhlp32.exe " & FileName & "", AppWinStyle.NormalFocus)
                Else
                    MsgBox("La ayuda no está instalada", MsgBoxStyle.Information, "ElriVo®")
                End If
            Catch ex As Exception
                MsgBox("El Sistema no puede iniciar la ayuda", MsgBoxStyle.Information, "ElriVo®")
            End Try
        Finally
        End Try
    End Sub

    Private Sub ToolStripMenuItem11_Click(sender As Object, e As EventArgs) Handles ToolStripMenuItem11.Click
        Try
            Try
                Dim sentSistema As New Funcion.Sistema
                Dim FileName As String = sentSistema.AppPath(False) & "\STOCK.HLP"
                If File.Exists(FileName) Then
                    Shell("C:\WINDOWS\winhlp32.exe " & FileName & "", AppWinStyle.NormalFocus)
                Else
                    MsgBox("La ayuda no está instalada", MsgBoxStyle.Information, "ElriVo®")
                End If
            Catch ex As Exception
                MsgBox("El Sistema no puede iniciar la ayuda", MsgBoxStyle.Information, "ElriVo®")
            End Try
        Finally
        End Try
    End Sub

    Private Sub ToolStripMenuItem12_Click(sender As Object, e As EventArgs) Handles ToolStripMenuItem12.Click
        Dim entrar As New AcercaDe
        entrar.ShowDialog()
    End Sub

    Private Sub SistemaToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles SistemaToolStripMenuItem.Click
        Dim entrar As New Configuracion
        If UsuNivel = 1 Then
            entrar.ShowDialog()
        End If
    End Sub

    Private Sub PcToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles PcToolStripMenuItem.Click
        If UsuNivel = 1 Then
            Dim entrada As String = InputBox("Ingrese el Número de PC", "Configuración de PC", IpMaquina)
            If entrada <> "" Then
                IpMaquina = entrada
                MetroLink1.Text = "PC = " + IpMaquina

                'Leer una Seccion del archivo XML
                Dim asm As Reflection.Assembly
                asm = Reflection.Assembly.GetExecutingAssembly

                Dim ruta As String = asm.Location
                Dim RutaDir As String = ruta
                RutaDir = Path.GetDirectoryName(ruta)

                Dim fic As New FileInfo(RutaDir + "\ElriVo.xml")
                Dim doc As New Xml.XmlDocument
                doc.Load(fic.FullName)
                Dim nodo As Xml.XmlNode
                For Each nodo In doc("configuration")("Usuario")
                    If nodo.Name = "add" Then
                        If nodo.Attributes.GetNamedItem("key").Value = "IpMaquina" Then
                            nodo.Attributes.GetNamedItem("value").Value = IpMaquina
                        End If
                    End If
                Next
                doc.Save(fic.FullName)
            End If
        End If
    End Sub

    Private Sub NúmeroDeTimbradoToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles NúmeroDeTimbradoToolStripMenuItem.Click
        If UsuNivel = 1 Then
            Dim entrada As String = InputBox("Ingrese el Número de Timbrado", "Configuración de Timbrado", NroTimbrado)
            If entrada <> "" Then
                NroTimbrado = entrada
                MetroLink1.Text = ""
                MetroLink1.Text = "PC = " + IpMaquina
                MetroLink1.Text = MetroLink1.Text.Trim + "   " + "Nro. Timbrado = " + NroTimbrado

                'Leer una Seccion del archivo XML
                Dim asm As Reflection.Assembly
                asm = Reflection.Assembly.GetExecutingAssembly

                Dim ruta As String = asm.Location
                Dim RutaDir As String = ruta
                RutaDir = Path.GetDirectoryName(ruta)

                Dim fic As New FileInfo(RutaDir + "\ElriVo.xml")
                Dim doc As New Xml.XmlDocument
                doc.Load(fic.FullName)
                Dim nodo As Xml.XmlNode
                For Each nodo In doc("configuration")("Usuario")
                    If nodo.Name = "add" Then
                        If nodo.Attributes.GetNamedItem("key").Value = "NroTimbrado" Then
                            nodo.Attributes.GetNamedItem("value").Value = NroTimbrado
                        End If
                    End If
                Next
                doc.Save(fic.FullName)
            End If
        End If
    End Sub

    Private Sub StockToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles StockToolStripMenuItem.Click
        Dim entrar As New VentasConfig
        ModuloCodigo = "Configuración de Stock"
        If sentFuncion.Entrar_OpciondeMenu(UsuCodigo, ModuloCodigo, EmpCodigo, NumSistemas) = False Then
            MsgBox("Acceso Denegado", MsgBoxStyle.Critical, "Control de Acceso")
            Exit Sub
        End If
        AbreForm(entrar)
    End Sub

    Private Sub PorcentajeDeInterésToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles PorcentajeDeInterésToolStripMenuItem.Click
        Dim entrar As New PorcInteresCuota
        ModuloCodigo = "Porcentaje de Interés"
        If sentFuncion.Entrar_OpciondeMenu(UsuCodigo, ModuloCodigo, EmpCodigo, NumSistemas) = False Then
            MsgBox("Acceso Denegado", MsgBoxStyle.Critical, "Control de Acceso")
            Exit Sub
        End If
        entrar.ShowDialog()
    End Sub

    Private Sub VerificarActualizacionesToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles VerificarActualizacionesToolStripMenuItem.Click
        If (UsuNivel <> 1) Then Return
        Dim RutaServidor As String = ""
        Dim archivoDestino As String = ""
        Dim webRequest As System.Net.HttpWebRequest
        Try
            Me.Refresh()
            Cursor = Cursors.WaitCursor
            Me.Enabled = False
            Try
                webRequest = DirectCast(System.Net.WebRequest.Create("http://updates.example/app/"), System.Net.HttpWebRequest)
                webRequest.KeepAlive = False
                webRequest.GetResponse()
                If (webRequest.HaveResponse = False) Then
                    MsgBox("No se pudo realizar la conección con el Servidor de actualizaciones." & vbNewLine & _
                   "Verfique si está conectado a Internet.", MsgBoxStyle.Information, "Update")
                    Return
                End If
            Catch ex As System.Net.WebException
                MsgBox("No se pudo realizar la conección con el Servidor de actualizaciones." & vbNewLine & _
                   "Verfique si está conectado a Internet.")
                Return
            Finally
                webRequest.Abort()
            End Try

            Try
                RutaServidor = "http://updates.example/app/Stock.rar"
                archivoDestino = IO.Path.GetDirectoryName(System.Reflection.Assembly.GetExecutingAssembly().Location) & "\Stock.rar"
                webRequest = DirectCast(System.Net.WebRequest.Create(RutaServidor), System.Net.HttpWebRequest)
                webRequest.KeepAlive = True
                webRequest.GetResponse()
                If (webRequest.HaveResponse = True) Then
                    If (MsgBox("Existen actualizaciones disponibles." & vbNewLine & _
                        "¿Desea descargar la actualización?", MsgBoxStyle.YesNo + MsgBoxStyle.Question) = MsgBoxResult.Yes) Then
                        MsgBox("El sistema pasará al estado de espera hasta completar la descarga." + _
                               vbNewLine + "Este proceso puede tardar unos minutos.", MsgBoxStyle.Information, "Update")
                        Me.Refresh()
                        Me.WindowState = FormWindowState.Minimized
                        Dim wcDescarga As New System.Net.WebClient()
                        wcDescarga.DownloadFile(RutaServidor, archivoDestino)
                        Me.WindowState = FormWindowState.Maximized
                        MsgBox("Descarga completada. Reinicie el sistema", MsgBoxStyle.Information)
                        Dim comando As String
                        Try
                            comando = IO.Path.GetDirectoryName(System.Reflection.Assembly.GetExecutingAssembly().Location) & _
                             "\UnRar e -ep -o+ """ + archivoDestino + """ -x*.jpg"
                            Shell(comando, AppWinStyle.Hide)
                            End
                        Catch ex As Exception
                            MsgBox("No se pudo descomprimir el archivo", MsgBoxStyle.Information, "Sistema")
                        End Try
                    Else
                        Return
                    End If
                Else
                    MsgBox("No existen actualizaciones disponibles")
                End If
            Catch ex As System.Net.WebException
                MsgBox("No existen actualizaciones disponibles")
            Finally
                webRequest.Abort()
            End Try
        Catch ex As Exception
        Finally
            Me.Enabled = True
            Me.Cursor = Cursors.Default
        End Try
    End Sub

    Private Sub EjecutarScriptToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles EjecutarScriptToolStripMenuItem.Click
        If (sentFuncion.EjecutarScript) Then
            MsgBox("Proceso terminado", MsgBoxStyle.Information, "Stock")
        Else
            MsgBox("Proceso no puede continuar", MsgBoxStyle.Information, "Stock")
        End If
    End Sub

    Private Sub ContenidoToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles ContenidoToolStripMenuItem.Click
        Dim entrar As New Madre
        ModuloCodigo = "Madre"
        If sentFuncion.Entrar_OpciondeMenu(UsuCodigo, ModuloCodigo, EmpCodigo, NumSistemas) = False Then
            MsgBox("Acceso Denegado", MsgBoxStyle.Critical, "Control de Acceso")
            Exit Sub
        End If
        AbreForm(entrar)
    End Sub

    Private Sub VerificarMódulosToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles VerificarMódulosToolStripMenuItem.Click
        VerificarModulos()
    End Sub

    Private Sub CargarMódulosToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles CargarMódulosToolStripMenuItem.Click
        Dim buscar As New Modulos
        ModuloCodigo = "MODULOS"
        If sentFuncion.Entrar_OpciondeMenu(UsuCodigo, ModuloCodigo, EmpCodigo, NumSistemas) = False Then
            MsgBox("Acceso Denegado", MsgBoxStyle.Critical, "Control de Acceso")
            Exit Sub
        End If
        AbreForm(buscar)

        If Not sentFuncion.Otorgarpermisos_sin_reporte(ModuloCodigo, NumSistemas, UsuCodigo, "MODULOS", "USUARIO", "SISTEMAS", "MODULOUSUARIO", buscar.cmdAnterior, buscar.cmdPrimero, buscar.cmdSiguiente, buscar.cmdUltimo, buscar.cmdEliminar, buscar.cmdBuscar, buscar.cmdNuevo, buscar.cmdModificar, EmpCodigo) Then
            MsgBox("Usuario no tiene Permiso", MsgBoxStyle.Information, "Error")
            Exit Sub

        End If
    End Sub

    Private Sub EmpresaToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles EmpresaToolStripMenuItem.Click
        Dim entrar As New Empresa
        ModuloCodigo = "Empresa"
        If sentFuncion.Entrar_OpciondeMenu(UsuCodigo, ModuloCodigo, EmpCodigo, NumSistemas) = False Then
            MsgBox("Acceso Denegado", MsgBoxStyle.Critical, "Control de Acceso")
            Exit Sub
        End If
        AbreForm(entrar)

        If Not sentFuncion.Otorgarpermisos_sin_reporte(ModuloCodigo, NumSistemas, UsuCodigo, "MODULOS", "USUARIO", "SISTEMAS", "MODULOUSUARIO", entrar.cmdAnterior, entrar.cmdPrimero, entrar.cmdSiguiente, entrar.cmdUltimo, entrar.cmdEliminar, entrar.cmdBuscar, entrar.cmdNuevo, entrar.cmdModificar, EmpCodigo) Then
            MsgBox("Usuario no tiene Permiso", MsgBoxStyle.Information, "Error")
            Exit Sub

        End If
    End Sub

    Private Sub CambiarDeEmpresaToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles CambiarDeEmpresaToolStripMenuItem.Click
        Me.Close()
        Application.Restart()
    End Sub

    Private Sub SalirToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles SalirToolStripMenuItem.Click
        GC.Collect()
        End
    End Sub

    Private Sub Timer1_Tick(sender As Object, e As EventArgs) Handles Timer1.Tick
        ShowInTaskbar = True
        Timer1.Stop()
    End Sub

    Private Sub CargaToolStripMenuItem3_Click(sender As Object, e As EventArgs) Handles CargaToolStripMenuItem3.Click
        Dim buscar As New ControlCargaOrden
        ModuloCodigo = "Control de Carga de Orden"
        If sentFuncion.Entrar_OpciondeMenu(UsuCodigo, ModuloCodigo, EmpCodigo, NumSistemas) = False Then
            MsgBox("Acceso Denegado", MsgBoxStyle.Critical, "Control de Acceso")
            Exit Sub
        End If
        AbreForm(buscar)
        If Not sentFuncion.Otorgarpermisos_reportes(ModuloCodigo, NumSistemas, UsuCodigo, "MODULOS", "USUARIO", "SISTEMAS", "MODULOUSUARIO", buscar.cmdMostrar, EmpCodigo) Then
            MsgBox("Usuario no tiene Permiso", MsgBoxStyle.Information, "Error")
            Exit Sub
        End If
    End Sub

    Private Sub ResumenPorFechaToolStripMenuItem1_Click(sender As Object, e As EventArgs) Handles ResumenPorFechaToolStripMenuItem1.Click
        Dim buscar As New LibroVentaR90Form
        ModuloCodigo = "Libro de Ventas"
        If sentFuncion.Entrar_OpciondeMenu(UsuCodigo, ModuloCodigo, EmpCodigo, NumSistemas) = False Then
            MsgBox("Acceso Denegado", MsgBoxStyle.Critical, "Control de Acceso")
            Exit Sub
        End If
        AbreForm(buscar)
        If Not sentFuncion.Otorgarpermisos_reportes(ModuloCodigo, NumSistemas, UsuCodigo, "MODULOS", "USUARIO", "SISTEMAS", "MODULOUSUARIO", buscar.cmdMostrar, EmpCodigo) Then
            MsgBox("Usuario no tiene Permiso", MsgBoxStyle.Information, "Error")
            Exit Sub
        End If
    End Sub

End Class
End Namespace

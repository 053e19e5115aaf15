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
        Dim buscar As New RangoResumenCompraProvLab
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

    Private Sub ToolStripMenuItem12_Click(sender As Object, e As EventArgs) Handles ToolStripMenuItem12.Click
        Dim entrar As New AcercaDe
        entrar.ShowDialog()
        entrar.Dispose()
    End Sub

    Private Sub SistemaToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles SistemaToolStripMenuItem.Click
        Dim entrar As New ConfiguracionSistema
        If UsuNivel = 1 Then
            entrar.ShowDialog()
            entrar.Dispose()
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
        entrar.Dispose()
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

    Private Sub CargarMódulosToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles CargarMódulosToolStripMenuItem.Click
        Dim buscar As New ModuloSistema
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

    Private Sub CargaToolStripMenuItem3_Click(sender As Object, e As EventArgs) Handles CargaToolStripMenuItem3.Click
        Dim buscar As New RangoControlCargaOrdenesCompra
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

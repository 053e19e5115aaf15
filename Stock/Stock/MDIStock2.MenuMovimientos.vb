Imports System.Data.SqlClient

Namespace Stock
Partial Public Class MDIStock2
    Inherits MetroFramework.Forms.MetroForm

    Private Sub EstadoRepartoToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles EstadoRepartoToolStripMenuItem.Click
        Dim sent As New frmEstadoReparto
        ModuloCodigo = "EstadoReparto"
        If sentFuncion.Entrar_OpciondeMenu(UsuCodigo, ModuloCodigo, EmpCodigo, NumSistemas) <> 0 Then
            AbreForm(sent)
            If Not sentFuncion.Otorgarpermisos_sin_reporte(ModuloCodigo, NumSistemas, UsuCodigo, "MODULOS", "USUARIO", "SISTEMAS", "MODULOUSUARIO", sent.cmdAnterior, sent.cmdPrimero, sent.cmdSiguiente, sent.cmdUltimo, sent.cmdEliminar, sent.cmdBuscar, sent.cmdNuevo, sent.cmdModificar, EmpCodigo) Then
                MsgBox("Usuario no tiene Permiso", MsgBoxStyle.Information, "Error")
            End If
        Else
            MsgBox("Acceso Denegado", MsgBoxStyle.Critical, "Control de Acceso")
        End If
    End Sub

    Private Sub RubroDeClienteToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RubroDeClienteToolStripMenuItem.Click
        Dim sent As New RubroCliente
        ModuloCodigo = "RubroCliente"
        If sentFuncion.Entrar_OpciondeMenu(UsuCodigo, ModuloCodigo, EmpCodigo, NumSistemas) <> 0 Then
            AbreForm(sent)
            If Not sentFuncion.Otorgarpermisos_sin_reporte(ModuloCodigo, NumSistemas, UsuCodigo, "MODULOS", "USUARIO", "SISTEMAS", "MODULOUSUARIO", sent.cmdAnterior, sent.cmdPrimero, sent.cmdSiguiente, sent.cmdUltimo, sent.cmdEliminar, sent.cmdBuscar, sent.cmdNuevo, sent.cmdModificar, EmpCodigo) Then
                MsgBox("Usuario no tiene Permiso", MsgBoxStyle.Information, "Error")
            End If
        Else
            MsgBox("Acceso Denegado", MsgBoxStyle.Critical, "Control de Acceso")
        End If
    End Sub

    Private Sub TiposDeNotificacionesToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TiposDeNotificacionesToolStripMenuItem.Click
        Dim sent As New TipoNotificaciones
        ModuloCodigo = "TipoNotificacion"
        If sentFuncion.Entrar_OpciondeMenu(UsuCodigo, ModuloCodigo, EmpCodigo, NumSistemas) <> 0 Then
            AbreForm(sent)
            If Not sentFuncion.Otorgarpermisos_sin_reporte(ModuloCodigo, NumSistemas, UsuCodigo, "MODULOS", "USUARIO", "SISTEMAS", "MODULOUSUARIO", sent.cmdAnterior, sent.cmdPrimero, sent.cmdSiguiente, sent.cmdUltimo, sent.cmdEliminar, sent.cmdBuscar, sent.cmdNuevo, sent.cmdModificar, EmpCodigo) Then
                MsgBox("Usuario no tiene Permiso", MsgBoxStyle.Information, "Error")
            End If
        Else
            MsgBox("Acceso Denegado", MsgBoxStyle.Critical, "Control de Acceso")
        End If
    End Sub

    Private Sub AjusteToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles AjusteToolStripMenuItem.Click
        Dim sent As New Ajustes
        ModuloCodigo = "Ajustes"
        If sentFuncion.Entrar_OpciondeMenu(UsuCodigo, ModuloCodigo, EmpCodigo, NumSistemas) <> 0 Then
            If Not sentFuncion.Otorgarpermisos_sin_reporte(ModuloCodigo, NumSistemas, UsuCodigo, "MODULOS", "USUARIO", "SISTEMAS", "MODULOUSUARIO", sent.cmdAnterior, sent.cmdPrimero, sent.cmdSiguiente, sent.cmdUltimo, sent.cmdEliminar, sent.cmdBuscar, sent.cmdNuevo, sent.cmdModificar, EmpCodigo) Then
                MsgBox("Usuario no tiene Permiso", MsgBoxStyle.Information, "Error")
            End If
            sent.ShowDialog()
            sent.Dispose()
        Else
            MsgBox("Acceso Denegado", MsgBoxStyle.Critical, "Control de Acceso")
        End If
    End Sub

    Private Sub InventarioToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles InventarioToolStripMenuItem.Click
        Dim sent As New Inventario
        ModuloCodigo = "Carga de Inventario"
        If sentFuncion.Entrar_OpciondeMenu(UsuCodigo, ModuloCodigo, EmpCodigo, NumSistemas) <> 0 Then
            If Not sentFuncion.Otorgarpermisos_sin_reporte(ModuloCodigo, NumSistemas, UsuCodigo, "MODULOS", "USUARIO", "SISTEMAS", "MODULOUSUARIO", sent.cmdAnterior, sent.cmdPrimero, sent.cmdSiguiente, sent.cmdUltimo, sent.cmdEliminar, sent.cmdBuscar, sent.cmdNuevo, sent.cmdModificar, EmpCodigo) Then
                MsgBox("Usuario no tiene Permiso", MsgBoxStyle.Information, "Error")
            End If
            sent.ShowDialog()
            sent.Dispose()
        Else
            MsgBox("Acceso Denegado", MsgBoxStyle.Critical, "Control de Acceso")
        End If
    End Sub

    Private Sub TransferenciaToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TransferenciaToolStripMenuItem.Click
        Dim sent As New Transferencia
        ModuloCodigo = "Transferencia"
        If sentFuncion.Entrar_OpciondeMenu(UsuCodigo, ModuloCodigo, EmpCodigo, NumSistemas) <> 0 Then
            If Not sentFuncion.Otorgarpermisos_sin_reporte(ModuloCodigo, NumSistemas, UsuCodigo, "MODULOS", "USUARIO", "SISTEMAS", "MODULOUSUARIO", sent.cmdAnterior, sent.cmdPrimero, sent.cmdSiguiente, sent.cmdUltimo, sent.cmdEliminar, sent.cmdBuscar, sent.cmdNuevo, sent.cmdModificar, EmpCodigo) Then
                MsgBox("Usuario no tiene Permiso", MsgBoxStyle.Information, "Error")
            End If
            sent.ShowDialog()
            sent.Dispose()
        Else
            MsgBox("Acceso Denegado", MsgBoxStyle.Critical, "Control de Acceso")
        End If
    End Sub

    Private Sub OrdenCompraToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OrdenCompraToolStripMenuItem.Click
        Dim sent As New OrdenCompra
        ModuloCodigo = "Orden de Compra"
        If sentFuncion.Entrar_OpciondeMenu(UsuCodigo, ModuloCodigo, EmpCodigo, NumSistemas) <> 0 Then
            If Not sentFuncion.Otorgarpermisos_sin_reporte(ModuloCodigo, NumSistemas, UsuCodigo, "MODULOS", "USUARIO", "SISTEMAS", "MODULOUSUARIO", sent.cmdAnterior, sent.cmdPrimero, sent.cmdSiguiente, sent.cmdUltimo, sent.cmdEliminar, sent.cmdBuscar, sent.cmdNuevo, sent.cmdModificar, EmpCodigo) Then
                MsgBox("Usuario no tiene Permiso", MsgBoxStyle.Information, "Error")
            End If
            sent.ShowDialog()
            sent.Dispose()
        Else
            MsgBox("Acceso Denegado", MsgBoxStyle.Critical, "Control de Acceso")
        End If
    End Sub

    Private Sub CompraToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CompraToolStripMenuItem.Click
        Dim sent As New CompraCOPIAconretencion
        ModuloCodigo = "Compra"
        If sentFuncion.Entrar_OpciondeMenu(UsuCodigo, ModuloCodigo, EmpCodigo, NumSistemas) <> 0 Then
            If Not sentFuncion.Otorgarpermisos_sin_reporte(ModuloCodigo, NumSistemas, UsuCodigo, "MODULOS", "USUARIO", "SISTEMAS", "MODULOUSUARIO", sent.cmdAnterior, sent.cmdPrimero, sent.CmdSiguiente, sent.cmdUltimo, sent.cmdEliminar, sent.cmdBuscar, sent.cmdNuevo, sent.cmdModificar, EmpCodigo) Then
                MsgBox("Usuario no tiene Permiso", MsgBoxStyle.Information, "Error")
            End If
            sent.ShowDialog()
            sent.Dispose()
        Else
            MsgBox("Acceso Denegado", MsgBoxStyle.Critical, "Control de Acceso")
        End If
    End Sub

    Private Sub DevolucionDeCompraToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DevolucionDeCompraToolStripMenuItem.Click
        Dim sent As New CompraImportacion
        ModuloCodigo = "Compra"
        If sentFuncion.Entrar_OpciondeMenu(UsuCodigo, ModuloCodigo, EmpCodigo, NumSistemas) <> 0 Then
            If Not sentFuncion.Otorgarpermisos_sin_reporte(ModuloCodigo, NumSistemas, UsuCodigo, "MODULOS", "USUARIO", "SISTEMAS", "MODULOUSUARIO", sent.cmdAnterior, sent.cmdPrimero, sent.cmdSiguiente, sent.cmdUltimo, sent.cmdEliminar, sent.cmdBuscar, sent.cmdNuevo, sent.cmdModificar, EmpCodigo) Then
                MsgBox("Usuario no tiene Permiso", MsgBoxStyle.Information, "Error")
            End If
            sent.ShowDialog()
            sent.Dispose()
        Else
            MsgBox("Acceso Denegado", MsgBoxStyle.Critical, "Control de Acceso")
        End If
    End Sub

    Private Sub VentaMayoristaToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles VentaMayoristaToolStripMenuItem.Click
        Dim Hoy2 As String = Now.ToShortDateString()
        Dim Hoy As String = sentFuncion.Descripcion_Tabla("CONVERT(VARCHAR(10),GETDATE(),103)) AS DESCRIPCION ----", "---LOCO", "---LOCO", "0", "1")
        If CDate(Hoy) > CDate(Hoy2) Then
            Dim dias As Long
            dias = CDate(Hoy).Subtract(CDate(Hoy2)).Days
            If dias > 0 Then
                MsgBox("Esto es una validacion del Servidor de la Casa Central.." & vbNewLine & "La Fecha de tu Maquina no es igual a la fecha del Servidor." & vbNewLine & "Consulte con el Departamento de Informatica...", MsgBoxStyle.Critical, "Error")
                If MsgBox("Eres Administrador?", vbQuestion + vbYesNo) = vbYes Then
                    Dim exc As String
                    exc = InputBox("Ingrese su Password de Administrador", "")
                    If exc <> "" Then
                        If sentFuncion.Validar_Tabla("NIVELCUENTA", "USUARIO", "PASSUSUARIO", exc, "1") = 1 Then
                        Else
                            Exit Sub
                        End If
                    Else
                        Exit Sub
                    End If
                Else
                    Exit Sub
                End If
            End If
        ElseIf CDate(Hoy) < CDate(Hoy2) Then
            Dim dias As Long
            dias = CDate(Hoy2).Subtract(CDate(Hoy)).Days
            If dias > 0 Then
                MsgBox("Esto es una validacion del Servidor de la Casa Central.." & vbNewLine & "La Fecha de tu Maquina no es igual a la fecha del Servidor." & vbNewLine & "Consulte con el Departamento de Informatica...", MsgBoxStyle.Critical, "Error")
                If MsgBox("Eres Administrador?", vbQuestion + vbYesNo) = vbYes Then
                    Dim exc As String
                    exc = InputBox("Ingrese su Password de Administrador", "")
                    If exc <> "" Then
                        If sentFuncion.Validar_Tabla("NIVELCUENTA", "USUARIO", "PASSUSUARIO", exc, "1") = 1 Then
                        Else
                            Exit Sub
                        End If
                    Else
                        Exit Sub
                    End If
                Else
                    Exit Sub
                End If
            End If
        End If
        Dim sent As New Ventas
        Dim Rolleback As New MetroFormCustomControls.CustomButton
        ModuloCodigo = "Ventas"
        If sentFuncion.Entrar_OpciondeMenu(UsuCodigo, ModuloCodigo, EmpCodigo, NumSistemas) <> 0 Then
            If Not sentFuncion.Otorgarpermisos_sin_reporte_anular(ModuloCodigo, NumSistemas, UsuCodigo, "MODULOS", "USUARIO", "SISTEMAS", "MODULOUSUARIO", sent.cmdAnterior, sent.cmdPrimero, sent.cmdSiguiente, sent.cmdUltimo, sent.cmdEliminar, sent.cmdImprimir, sent.cmdNuevo, sent.cmdBuscar, Rolleback, EmpCodigo) Then
                MsgBox("Usuario no tiene Permiso", MsgBoxStyle.Information, "Error")
            End If
            sent.Tag = 1
            sent.ShowDialog()
            sent.Dispose()
        Else
            MsgBox("Acceso Denegado", MsgBoxStyle.Critical, "Control de Acceso")
        End If
    End Sub

End Class
End Namespace

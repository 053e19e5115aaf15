' Menu handlers on the stock MDI form open reports, sale and remission cancellation screens, and
' catalog forms. Many of them first call sentFuncion.Entrar_OpciondeMenu with the user, company
' and system codes, and treat a result of 0 as access denied. Handlers that check access store the
' module name in the shared ModuloCodigo field, so the same string drives both the entry check and
' the later button-permission call. Forms opened through AbreForm get their permission call after
' they are open, while the others are shown modally and disposed. A timer repeatedly runs
' VerificarPendientes, which looks for pending electronic vouchers and offers to open the
' pending-sends dialog.
Imports MetroFramework.Controls
Imports MetroFormCustomControls

Namespace Stock
Partial Public Class MDIStock2
    Inherits MetroFramework.Forms.MetroForm

    ''' <summary>
    ''' The form is built before the access check, so it is constructed even when access is denied.
    ''' Any non-zero result from Entrar_OpciondeMenu counts as allowed.
    ''' </summary>
    Private Sub VariaciónDePrecioToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles VariaciónDePrecioToolStripMenuItem.Click
        Dim frmProductos As New ProductosVariacionPrecio
        ModuloCodigo = "Productos con Variación de Precio"
        If sentFuncion.Entrar_OpciondeMenu(UsuCodigo, ModuloCodigo, EmpCodigo,
                                           NumSistemas) = 0 Then
            MsgBox("Acceso Denegado", MsgBoxStyle.Critical, "Control de Acceso")
        Else
            Call AbreForm(frmProductos)
            ' cmdMostrar is passed to Otorgarpermisos_reportes along with the table names it works
            ' on. A False result only shows a message, and the form stays open.
            If sentFuncion.Otorgarpermisos_reportes(ModuloCodigo, NumSistemas, UsuCodigo,
                                                    "MODULOS",
                                                    "USUARIO", "SISTEMAS", "MODULOUSUARIO",
                                                    frmProductos.cmdMostrar, EmpCodigo) = False Then
                MsgBox("Usuario no tiene Permiso", MsgBoxStyle.Information, "Error")
            End If
        End If
    End Sub

    ''' <summary>
    ''' Follows the same check, open, then grant-button sequence as the price-variation handler,
    ''' under the module name "Minimo de Stock".
    ''' </summary>
    Private Sub ProductosConStockMinimoOCeroToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles ProductosConStockMinimoOCeroToolStripMenuItem.Click
        Dim frminv As New ProductoStockMinimo
        ModuloCodigo = "Minimo de Stock"
        If sentFuncion.Entrar_OpciondeMenu(UsuCodigo, ModuloCodigo, EmpCodigo,
                                      NumSistemas) = 0 Then
            MsgBox("Acceso Denegado", MsgBoxStyle.Critical, "Control de Acceso")
        Else
            Call AbreForm(frminv)
            If sentFuncion.Otorgarpermisos_reportes(ModuloCodigo, NumSistemas, UsuCodigo,
                                                   "MODULOS",
                                                   "USUARIO", "SISTEMAS", "MODULOUSUARIO",
                                        frminv.cmdMostrar, EmpCodigo) = False Then
                MsgBox("Usuario no tiene Permiso", MsgBoxStyle.Information, "Error")
            End If
        End If
    End Sub

    ''' <summary>
    ''' Same sequence again, keyed to the module "Stock Valorizado" and the form's cmdMostrar.
    ''' </summary>
    Private Sub StockValorizadoComprasToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles StockValorizadoComprasToolStripMenuItem.Click

        Dim frminv As New StockValorizadoCompras
        ModuloCodigo = "Stock Valorizado"
        If sentFuncion.Entrar_OpciondeMenu(UsuCodigo, ModuloCodigo, EmpCodigo,
                                      NumSistemas) = 0 Then
            MsgBox("Acceso Denegado", MsgBoxStyle.Critical, "Control de Acceso")
        Else
            Call AbreForm(frminv)
            If sentFuncion.Otorgarpermisos_reportes(ModuloCodigo, NumSistemas, UsuCodigo,
                                                   "MODULOS",
                                                   "USUARIO", "SISTEMAS", "MODULOUSUARIO",
                                        frminv.cmdMostrar, EmpCodigo) = False Then
                MsgBox("Usuario no tiene Permiso", MsgBoxStyle.Information, "Error")
            End If
        End If

    End Sub

    ''' <summary>
    ''' Opens its form directly, with no access check and no permission step.
    ''' </summary>
    Private Sub PruebaToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles PruebaToolStripMenuItem.Click
        Dim orden As New StockEnFalta
        AbreForm(orden)
    End Sub


    ''' <summary>
    ''' Like the previous handler, this one skips the access check.
    ''' </summary>
    Private Sub ProductoEnFaltaToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles ProductoEnFaltaToolStripMenuItem.Click
        Dim orden As New ProductoStockEnFaltaImpresion2
        AbreForm(orden)

    End Sub

    Private Sub ConfiguracionDeCorreoToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles ConfiguracionDeCorreoToolStripMenuItem.Click
        Dim frm As New frmConfiguracionEmail
        AbreForm(frm)
    End Sub

    ''' <summary>
    ''' Each tick delegates to VerificarPendientes. The prompt and the restart logic live there.
    ''' </summary>
    Private Sub tmrPendientes_Tick(sender As Object, e As EventArgs) Handles tmrPendientes.Tick
        VerificarPendientes()
    End Sub

    ''' <summary>
    ''' A user without access to "VER PENDIENTES FE" is skipped silently, unlike the menu option,
    ''' which shows a denial message. The method makes a single database round trip and shows a
    ''' prompt only when at least one row exists.
    ''' </summary>
    Sub VerificarPendientes()
        If sentFuncion.Entrar_OpciondeMenu(UsuCodigo, "VER PENDIENTES FE", EmpCodigo, NumSistemas) = 0 Then
            Exit Sub
        End If

        ' EXISTS makes the query return exactly 1 or 0 without counting rows, and the result is
        ' compared to the integer 1.
        If sentFuncion.ExecuteScalar("SELECT CASE WHEN EXISTS (SELECT 1 FROM VISTA_PENDIENTES_DE_ENVIO) THEN 1 ELSE 0 END ") = 1 Then
            ' The timer is stopped while the question and the dialog are open, because Windows
            ' Forms timers keep ticking during modal message loops and would otherwise stack up
            ' new prompts. It is restarted whatever the user answers.
            tmrPendientes.Stop()
            If MsgBox("Hay comprobantes electrónicos pendientes de envío, ¿Desea Verificarlos?", MsgBoxStyle.YesNo + MsgBoxStyle.Information) = MsgBoxResult.Yes Then
                Dim form As New frmPendientesDeEnvios
                form.ShowDialog()
                form.Dispose()
            End If
            tmrPendientes.Start()

        End If
    End Sub

    ''' <summary>
    ''' Opens the return-cancellation form with True under the module "Anular Devolucion".
    ''' </summary>
    Private Sub InutilizarVentaToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles InutilizarVentaToolStripMenuItem.Click
        Dim form As New AnularDevolucionVenta(True)
        ModuloCodigo = "Anular Devolucion"
        If sentFuncion.Entrar_OpciondeMenu(UsuCodigo, ModuloCodigo, EmpCodigo, NumSistemas) = 0 Then
            MsgBox("Acceso Denegado", MsgBoxStyle.Critical, "Control de Acceso")
        Else
            Call AbreForm(form)
            ' Otorgarpermisos_sin_reporte takes eight button arguments. Only cmdAnular belongs to
            ' the form; these seven fresh buttons fill the remaining slots and are never shown.
            Dim boton1 As New CustomButton
            Dim boton2 As New CustomButton
            Dim boton3 As New CustomButton
            Dim boton4 As New CustomButton
            Dim boton5 As New CustomButton
            Dim boton6 As New CustomButton
            Dim boton7 As New CustomButton
            If sentFuncion.Otorgarpermisos_sin_reporte(ModuloCodigo, NumSistemas, UsuCodigo,
                                                     "MODULOS",
                                                     "USUARIO", "SISTEMAS", "MODULOUSUARIO",
                                          form.cmdAnular, boton1, boton2, boton3, boton4, boton5, boton6, boton7, EmpCodigo) = False Then
                MsgBox("Usuario no tiene Permiso", MsgBoxStyle.Information, "Error")
            End If
        End If
    End Sub

    ''' <summary>
    ''' Uses the same access key as the timer check. Here, denial is reported to the user, and the
    ''' dialog is disposed once it closes.
    ''' </summary>
    Private Sub VerPendientesFEToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles VerPendientesFEToolStripMenuItem.Click
        If sentFuncion.Entrar_OpciondeMenu(UsuCodigo, "VER PENDIENTES FE", EmpCodigo, NumSistemas) = 0 Then
            MsgBox("Acceso Denegado", MsgBoxStyle.Critical, "Control de Acceso")
        Else
            Dim form As New frmPendientesDeEnvios
            form.ShowDialog()
            form.Dispose()
        End If
    End Sub

    ''' <summary>
    ''' Passes False to AnularVenta. After AbreForm, no button-permission call follows.
    ''' </summary>
    Private Sub ToolStripMenuItem13_Click(sender As Object, e As EventArgs) Handles ToolStripMenuItem13.Click
        Dim form As New AnularVenta(False)
        ModuloCodigo = "Anular Venta"
        If sentFuncion.Entrar_OpciondeMenu(UsuCodigo, ModuloCodigo, EmpCodigo, NumSistemas) = 0 Then
            MsgBox("Acceso Denegado", MsgBoxStyle.Critical, "Control de Acceso")
        Else
            Call AbreForm(form)
        End If
    End Sub

    ''' <summary>
    ''' This form is shown modally rather than through AbreForm, so the handler blocks until it
    ''' closes and then disposes it.
    ''' </summary>
    Private Sub RemisiónToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles RemisiónToolStripMenuItem.Click
        Dim form As New EntregaMercaderiaRemisionCOPIA2
        ModuloCodigo = "Remision"
        If sentFuncion.Entrar_OpciondeMenu(UsuCodigo, ModuloCodigo, EmpCodigo, NumSistemas) = 0 Then
            MsgBox("Acceso Denegado", MsgBoxStyle.Critical, "Control de Acceso")
        Else
            form.ShowDialog()
            form.Dispose()
        End If
    End Sub

    ''' <summary>
    ''' Checks access only, then opens the form through AbreForm without a per-button permission
    ''' step.
    ''' </summary>
    Private Sub ControlDeCargaDeRemisiónToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles ControlDeCargaDeRemisiónToolStripMenuItem.Click
        Dim form As New ControlEnvioRemisión
        ModuloCodigo = "Control de Envió de Remisión"
        If sentFuncion.Entrar_OpciondeMenu(UsuCodigo, ModuloCodigo, EmpCodigo, NumSistemas) = 0 Then
            MsgBox("Acceso Denegado", MsgBoxStyle.Critical, "Control de Acceso")
        Else
            Call AbreForm(form)
        End If
    End Sub

    ''' <summary>
    ''' Both statistics handlers open their forms without any access check.
    ''' </summary>
    Private Sub ToolStripMenuItem14_Click(sender As Object, e As EventArgs) Handles ToolStripMenuItem14.Click
        Dim frmEst As New EstadisticoComprasProveedor
        AbreForm(frmEst)
    End Sub

    Private Sub PorProveedorToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles PorProveedorToolStripMenuItem.Click
        Dim frmEst As New EstadisticoVentasProveedor
        AbreForm(frmEst)
    End Sub

    ''' <summary>
    ''' Opens the Medida form directly, without an access check.
    ''' </summary>
    Private Sub MedidaToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles MedidaToolStripMenuItem.Click
        Dim Formu As New Medida
        Call AbreForm(Formu)
    End Sub

    ''' <summary>
    ''' Talle is checked against the module name "Medida", so rights granted for that module govern
    ''' this form.
    ''' </summary>
    Private Sub TalleToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles TalleToolStripMenuItem.Click
        Dim Formu As New Talle
        ModuloCodigo = "Medida"
        If sentFuncion.Entrar_OpciondeMenu(UsuCodigo, ModuloCodigo, EmpCodigo, NumSistemas) = 0 Then
            MsgBox("Acceso Denegado", MsgBoxStyle.Critical, "Control de Acceso")
        Else
            Call AbreForm(Formu)
        End If
    End Sub

    ''' <summary>
    ''' The same AnularRemision form is used for voiding and for disabling remissions, with the flag
    ''' set to False here and True below. Neither handler checks access.
    ''' </summary>
    Private Sub AnularRemisiónToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles AnularRemisiónToolStripMenuItem.Click
        Dim frm As New AnularRemision(False)
        frm.ShowDialog()
        frm.Dispose()
    End Sub

    Private Sub InutilizarRemisiónToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles InutilizarRemisiónToolStripMenuItem.Click
        Dim frm As New AnularRemision(True)
        frm.ShowDialog()
        frm.Dispose()
    End Sub

    Private Sub AcercaDEToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles AcercaDEToolStripMenuItem.Click
    End Sub

End Class
End Namespace

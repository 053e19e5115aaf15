' Handles the report and statistics entries of the main MDI form, with one click handler per menu
' entry. Every handler takes the same path. It builds a new report form, writes an access-control
' module name into the shared ModuloCodigo, and asks sentFuncion.Entrar_OpciondeMenu whether the
' user identified by UsuCodigo, EmpCodigo and NumSistemas may enter that module. Only on a nonzero
' answer does it open the form through AbreForm and then pass the form's cmdMostrar button to
' sentFuncion.Otorgarpermisos_reportes. Several entries reuse one module name, so they are allowed
' or refused together.
Namespace Stock
Partial Public Class MDIStock2
    Inherits MetroFramework.Forms.MetroForm

    ''' <summary>
    ''' Shows the commission-by-family report after the entry check passes.
    ''' </summary>
    Private Sub InformeComisionPorFamiliaVendedorToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles InformeComisionPorFamiliaVendedorToolStripMenuItem.Click
        ' The form is built before the access check, so it exists even when access is denied. It
        ' only reaches AbreForm on the allowed branch.
        Dim movimiento As New MovimientoVentaComision()
        ' ModuloCodigo is assigned here, not declared, so it is state shared with the rest of the
        ' form. It must be set before both sentFuncion calls below, which receive it. The discount
        ' handler uses the same name, so one permission entry gates both reports.
        ModuloCodigo = "Movimiento de Productos en Venta"

        ' The result is only compared against 0. A result of 0 shows the critical "Acceso
        ' Denegado" box and ends the handler. Any other value, for example 1 or even -1, falls
        ' through and opens the form.
        If sentFuncion.Entrar_OpciondeMenu(UsuCodigo, ModuloCodigo, EmpCodigo, NumSistemas) = 0 Then
            MsgBox("Acceso Denegado", MsgBoxStyle.Critical, "Control de Acceso")
        Else
            ' AbreForm runs before the report permission check, so the window is already open when
            ' Otorgarpermisos_reportes is asked. A False answer only adds a message and does not
            ' close the form.
            AbreForm(movimiento)
            ' The form's cmdMostrar member is handed to the call, so every form opened from this
            ' file must expose a member with that name for the handler to compile. Style 64 is
            ' MsgBoxStyle.Information. The four literal strings are the same in every handler
            ' here.
            If sentFuncion.Otorgarpermisos_reportes(ModuloCodigo, NumSistemas, UsuCodigo, "MODULOS", "USUARIO", "SISTEMAS", "MODULOUSUARIO", movimiento.cmdMostrar, EmpCodigo) = False Then MsgBox("Usuario no tiene Permiso", 64, "Error")
        End If
    End Sub


    Private Sub InformeCargaVentaDescargaToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles InformeCargaVentaDescargaToolStripMenuItem.Click
        ' CargaVentaDescarga is opened under its own module name. Its access is therefore set
        ' separately from the commission and discount reports above.
        Dim movimiento As New CargaVentaDescarga()
        ModuloCodigo = "Control de Carga de Ventas"

        ' Same two-step gate as the first handler: enter the module, then check report rights
        ' against the opened form's cmdMostrar.
        If sentFuncion.Entrar_OpciondeMenu(UsuCodigo, ModuloCodigo, EmpCodigo, NumSistemas) = 0 Then
            MsgBox("Acceso Denegado", MsgBoxStyle.Critical, "Control de Acceso")
        Else
            AbreForm(movimiento)
            If sentFuncion.Otorgarpermisos_reportes(ModuloCodigo, NumSistemas, UsuCodigo, "MODULOS", "USUARIO", "SISTEMAS", "MODULOUSUARIO", movimiento.cmdMostrar, EmpCodigo) = False Then MsgBox("Usuario no tiene Permiso", 64, "Error")
        End If
    End Sub

    Private Sub InformeDeDescuentosToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles InformeDeDescuentosToolStripMenuItem.Click
        Dim descuento As New MovVentaDescuento
        ' Reuses "Movimiento de Productos en Venta" from the commission-by-family handler. Giving
        ' this discount report separate rights means changing this string, which both sentFuncion
        ' calls receive.
        ModuloCodigo = "Movimiento de Productos en Venta"

        If sentFuncion.Entrar_OpciondeMenu(UsuCodigo, ModuloCodigo, EmpCodigo, NumSistemas) = 0 Then
            MsgBox("Acceso Denegado", MsgBoxStyle.Critical, "Control de Acceso")
        Else
            AbreForm(descuento)
            ' The discount form is passed through its own variable name. Only its cmdMostrar
            ' member is read here.
            If sentFuncion.Otorgarpermisos_reportes(ModuloCodigo, NumSistemas, UsuCodigo, "MODULOS", "USUARIO", "SISTEMAS", "MODULOUSUARIO", descuento.cmdMostrar, EmpCodigo) = False Then MsgBox("Usuario no tiene Permiso", 64, "Error")
        End If
    End Sub


    Private Sub ToolStripMenuItem1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripMenuItem1.Click
    End Sub

    Private Sub ComisiónDeVendedoresPorPrdoctosToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComisiónDeVendedoresPorPrdoctosToolStripMenuItem.Click
        ' ComisionPorProducto11 is the form type this entry opens. Its cmdMostrar member is what
        ' the report permission call receives.
        Dim comision As New ComisionPorProducto11()
        ' "Listado de Comisiones" appears only in this handler in this file, so its rights are
        ' independent of the other commission entries.
        ModuloCodigo = "Listado de Comisiones"

        If sentFuncion.Entrar_OpciondeMenu(UsuCodigo, ModuloCodigo, EmpCodigo, NumSistemas) = 0 Then
            MsgBox("Acceso Denegado", MsgBoxStyle.Critical, "Control de Acceso")
        Else
            AbreForm(comision)
            If sentFuncion.Otorgarpermisos_reportes(ModuloCodigo, NumSistemas, UsuCodigo, "MODULOS", "USUARIO", "SISTEMAS", "MODULOUSUARIO", comision.cmdMostrar, EmpCodigo) = False Then MsgBox("Usuario no tiene Permiso", 64, "Error")
        End If
    End Sub

    Private Sub CargaToolStripMenuItem7_Click(sender As Object, e As EventArgs) Handles CargaToolStripMenuItem7.Click
        ' Opens the sales-side return load control form.
        Dim movimiento As New ControlCargaDevolucion()
        ' This module name is shared with ResumenToolStripMenuItem1_Click below, so granting or
        ' removing it affects both entries.
        ModuloCodigo = "Control de Carga de Devolución"

        If sentFuncion.Entrar_OpciondeMenu(UsuCodigo, ModuloCodigo, EmpCodigo, NumSistemas) = 0 Then
            MsgBox("Acceso Denegado", MsgBoxStyle.Critical, "Control de Acceso")
        Else
            AbreForm(movimiento)
            If sentFuncion.Otorgarpermisos_reportes(ModuloCodigo, NumSistemas, UsuCodigo, "MODULOS", "USUARIO", "SISTEMAS", "MODULOUSUARIO", movimiento.cmdMostrar, EmpCodigo) = False Then MsgBox("Usuario no tiene Permiso", 64, "Error")
        End If
    End Sub

    Private Sub MovimientoToolStripMenuItem7_Click(sender As Object, e As EventArgs) Handles MovimientoToolStripMenuItem7.Click
        Dim movimiento As New RangoMovimientoDevolucion()
        ' Gates the return movement range form under a module name used by no other handler in
        ' this file.
        ModuloCodigo = "Movimiento de Productos en Devolución"

        If sentFuncion.Entrar_OpciondeMenu(UsuCodigo, ModuloCodigo, EmpCodigo, NumSistemas) = 0 Then
            MsgBox("Acceso Denegado", MsgBoxStyle.Critical, "Control de Acceso")
        Else
            AbreForm(movimiento)
            ' As elsewhere, the permission answer is checked only after the form is already shown
            ' through AbreForm.
            If sentFuncion.Otorgarpermisos_reportes(ModuloCodigo, NumSistemas, UsuCodigo, "MODULOS", "USUARIO", "SISTEMAS", "MODULOUSUARIO", movimiento.cmdMostrar, EmpCodigo) = False Then MsgBox("Usuario no tiene Permiso", 64, "Error")
        End If
    End Sub

    Private Sub ResumenToolStripMenuItem1_Click(sender As Object, e As EventArgs) Handles ResumenToolStripMenuItem1.Click
        ' RangoDevolucionesVentas is a different form from the Carga handler's
        ' ControlCargaDevolucion.
        Dim movimiento As New RangoDevolucionesVentas()
        ' Reuses "Control de Carga de Devolución" from CargaToolStripMenuItem7_Click, so this
        ' summary cannot be allowed separately from that load entry without a new name here.
        ModuloCodigo = "Control de Carga de Devolución"

        If sentFuncion.Entrar_OpciondeMenu(UsuCodigo, ModuloCodigo, EmpCodigo, NumSistemas) = 0 Then
            MsgBox("Acceso Denegado", MsgBoxStyle.Critical, "Control de Acceso")
        Else
            AbreForm(movimiento)
            If sentFuncion.Otorgarpermisos_reportes(ModuloCodigo, NumSistemas, UsuCodigo, "MODULOS", "USUARIO", "SISTEMAS", "MODULOUSUARIO", movimiento.cmdMostrar, EmpCodigo) = False Then MsgBox("Usuario no tiene Permiso", 64, "Error")
        End If
    End Sub

    Private Sub CargaToolStripMenuItem8_Click(sender As Object, e As EventArgs) Handles CargaToolStripMenuItem8.Click
        ' Purchase-side counterpart of the return load form. Its module name differs from the
        ' sales-side "Control de Carga de Devolución", so the two sides are gated independently.
        Dim movimiento As New ControlCargaDevolucionCompras()
        ModuloCodigo = "Control de Carga de Compras"

        If sentFuncion.Entrar_OpciondeMenu(UsuCodigo, ModuloCodigo, EmpCodigo, NumSistemas) = 0 Then
            MsgBox("Acceso Denegado", MsgBoxStyle.Critical, "Control de Acceso")
        Else
            AbreForm(movimiento)
            If sentFuncion.Otorgarpermisos_reportes(ModuloCodigo, NumSistemas, UsuCodigo, "MODULOS", "USUARIO", "SISTEMAS", "MODULOUSUARIO", movimiento.cmdMostrar, EmpCodigo) = False Then MsgBox("Usuario no tiene Permiso", 64, "Error")
        End If
    End Sub

    Private Sub MovimientoToolStripMenuItem8_Click(sender As Object, e As EventArgs) Handles MovimientoToolStripMenuItem8.Click
        Dim movimiento As New RangoMovimientoDevolucionCompras()
        ' "Movimiento de Productos en Compra" is also used by ResumenToolStripMenuItem2_Click, so
        ' movement and summary for purchases share one permission.
        ModuloCodigo = "Movimiento de Productos en Compra"

        If sentFuncion.Entrar_OpciondeMenu(UsuCodigo, ModuloCodigo, EmpCodigo, NumSistemas) = 0 Then
            MsgBox("Acceso Denegado", MsgBoxStyle.Critical, "Control de Acceso")
        Else
            AbreForm(movimiento)
            If sentFuncion.Otorgarpermisos_reportes(ModuloCodigo, NumSistemas, UsuCodigo, "MODULOS", "USUARIO", "SISTEMAS", "MODULOUSUARIO", movimiento.cmdMostrar, EmpCodigo) = False Then MsgBox("Usuario no tiene Permiso", 64, "Error")
        End If
    End Sub

    Private Sub ResumenToolStripMenuItem2_Click(sender As Object, e As EventArgs) Handles ResumenToolStripMenuItem2.Click
        Dim movimiento As New RangoDevolucionesCompras()
        ' Same module name as the purchase movement handler above. Changing it here splits the
        ' summary's access from the movement report's.
        ModuloCodigo = "Movimiento de Productos en Compra"

        If sentFuncion.Entrar_OpciondeMenu(UsuCodigo, ModuloCodigo, EmpCodigo, NumSistemas) = 0 Then
            MsgBox("Acceso Denegado", MsgBoxStyle.Critical, "Control de Acceso")
        Else
            AbreForm(movimiento)
            If sentFuncion.Otorgarpermisos_reportes(ModuloCodigo, NumSistemas, UsuCodigo, "MODULOS", "USUARIO", "SISTEMAS", "MODULOUSUARIO", movimiento.cmdMostrar, EmpCodigo) = False Then MsgBox("Usuario no tiene Permiso", 64, "Error")
        End If
    End Sub

    Private Sub PorCantidadToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles PorCantidadToolStripMenuItem.Click
        ' Purchase statistics by quantity are opened through EstadisticoComprasCant. It has its
        ' own module name, distinct from the by-amount variant that follows.
        Dim compras As New EstadisticoComprasCant()
        ModuloCodigo = "Estadístico de Compras por Cantidad"

        If sentFuncion.Entrar_OpciondeMenu(UsuCodigo, ModuloCodigo, EmpCodigo, NumSistemas) = 0 Then
            MsgBox("Acceso Denegado", MsgBoxStyle.Critical, "Control de Acceso")
        Else
            AbreForm(compras)
            If sentFuncion.Otorgarpermisos_reportes(ModuloCodigo, NumSistemas, UsuCodigo, "MODULOS", "USUARIO", "SISTEMAS", "MODULOUSUARIO", compras.cmdMostrar, EmpCodigo) = False Then MsgBox("Usuario no tiene Permiso", 64, "Error")
        End If
    End Sub

    Private Sub PorImporteToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles PorImporteToolStripMenuItem.Click
        Dim compras As New RangoEstadisticoCompras()
        ' The by-amount purchase statistic is gated separately from the by-quantity one, even
        ' though both sit under the same purchases branch of the menu.
        ModuloCodigo = "Estadístico de Compras por Importe"

        If sentFuncion.Entrar_OpciondeMenu(UsuCodigo, ModuloCodigo, EmpCodigo, NumSistemas) = 0 Then
            MsgBox("Acceso Denegado", MsgBoxStyle.Critical, "Control de Acceso")
        Else
            AbreForm(compras)
            If sentFuncion.Otorgarpermisos_reportes(ModuloCodigo, NumSistemas, UsuCodigo, "MODULOS", "USUARIO", "SISTEMAS", "MODULOUSUARIO", compras.cmdMostrar, EmpCodigo) = False Then MsgBox("Usuario no tiene Permiso", 64, "Error")
        End If
    End Sub

    Private Sub PorCantidadToolStripMenuItem1_Click(sender As Object, e As EventArgs) Handles PorCantidadToolStripMenuItem1.Click
        ' The sales-by-quantity entry opens RangoEstadisticoVentasCantidad, while the
        ' sales-by-amount entry below opens EstadisticoVentasImporte. Each has its own module
        ' name.
        Dim ventas As New RangoEstadisticoVentasCantidad()
        ModuloCodigo = "Estadístico de Ventas por Cantidad"

        If sentFuncion.Entrar_OpciondeMenu(UsuCodigo, ModuloCodigo, EmpCodigo, NumSistemas) = 0 Then
            MsgBox("Acceso Denegado", MsgBoxStyle.Critical, "Control de Acceso")
        Else
            AbreForm(ventas)
            If sentFuncion.Otorgarpermisos_reportes(ModuloCodigo, NumSistemas, UsuCodigo, "MODULOS", "USUARIO", "SISTEMAS", "MODULOUSUARIO", ventas.cmdMostrar, EmpCodigo) = False Then MsgBox("Usuario no tiene Permiso", 64, "Error")
        End If
    End Sub

    Private Sub PorImporteToolStripMenuItem1_Click(sender As Object, e As EventArgs) Handles PorImporteToolStripMenuItem1.Click
        Dim ventas As New EstadisticoVentasImporte()
        ' Each of the three sales statistics (quantity, amount, utilidad) has a distinct module
        ' name, so a user may be given any subset of them.
        ModuloCodigo = "Estadístico de Ventas por Importe"

        If sentFuncion.Entrar_OpciondeMenu(UsuCodigo, ModuloCodigo, EmpCodigo, NumSistemas) = 0 Then
            MsgBox("Acceso Denegado", MsgBoxStyle.Critical, "Control de Acceso")
        Else
            AbreForm(ventas)
            If sentFuncion.Otorgarpermisos_reportes(ModuloCodigo, NumSistemas, UsuCodigo, "MODULOS", "USUARIO", "SISTEMAS", "MODULOUSUARIO", ventas.cmdMostrar, EmpCodigo) = False Then MsgBox("Usuario no tiene Permiso", 64, "Error")
        End If
    End Sub

    Private Sub PorUtilidadToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles PorUtilidadToolStripMenuItem.Click
        ' The utilidad statistic opens RangoEstadisticaVentasMejorado. The variable name ventas is
        ' reused across handlers but is local to each one.
        Dim ventas As New RangoEstadisticaVentasMejorado()
        ModuloCodigo = "Estadístico de Ventas por Utilidad"

        If sentFuncion.Entrar_OpciondeMenu(UsuCodigo, ModuloCodigo, EmpCodigo, NumSistemas) = 0 Then
            MsgBox("Acceso Denegado", MsgBoxStyle.Critical, "Control de Acceso")
        Else
            AbreForm(ventas)
            If sentFuncion.Otorgarpermisos_reportes(ModuloCodigo, NumSistemas, UsuCodigo, "MODULOS", "USUARIO", "SISTEMAS", "MODULOUSUARIO", ventas.cmdMostrar, EmpCodigo) = False Then MsgBox("Usuario no tiene Permiso", 64, "Error")
        End If
    End Sub

    Private Sub PorCantidadToolStripMenuItem2_Click(sender As Object, e As EventArgs) Handles PorCantidadToolStripMenuItem2.Click
        Dim ranking As New RankingVentaCantidad()
        ' "Ranking de Venta por Cantidad" is shared with PorCantidadToolStripMenuItem3_Click,
        ' which opens the per-client ranking. Access to the product and client rankings by
        ' quantity is therefore a single setting.
        ModuloCodigo = "Ranking de Venta por Cantidad"

        If sentFuncion.Entrar_OpciondeMenu(UsuCodigo, ModuloCodigo, EmpCodigo, NumSistemas) = 0 Then
            MsgBox("Acceso Denegado", MsgBoxStyle.Critical, "Control de Acceso")
        Else
            AbreForm(ranking)
            If sentFuncion.Otorgarpermisos_reportes(ModuloCodigo, NumSistemas, UsuCodigo, "MODULOS", "USUARIO", "SISTEMAS", "MODULOUSUARIO", ranking.cmdMostrar, EmpCodigo) = False Then MsgBox("Usuario no tiene Permiso", 64, "Error")
        End If
    End Sub

    Private Sub PorImporteToolStripMenuItem2_Click(sender As Object, e As EventArgs) Handles PorImporteToolStripMenuItem2.Click
        Dim ranking As New RankingVentaImporte()
        ' Shared with PorImporteToolStripMenuItem3_Click, so the two by-amount rankings,
        ' RankingVentaImporte and RankingVentaImporteCliente, are allowed or refused together.
        ModuloCodigo = "Ranking de Venta por Importe"

        If sentFuncion.Entrar_OpciondeMenu(UsuCodigo, ModuloCodigo, EmpCodigo, NumSistemas) = 0 Then
            MsgBox("Acceso Denegado", MsgBoxStyle.Critical, "Control de Acceso")
        Else
            AbreForm(ranking)
            If sentFuncion.Otorgarpermisos_reportes(ModuloCodigo, NumSistemas, UsuCodigo, "MODULOS", "USUARIO", "SISTEMAS", "MODULOUSUARIO", ranking.cmdMostrar, EmpCodigo) = False Then MsgBox("Usuario no tiene Permiso", 64, "Error")
        End If
    End Sub

    Private Sub PorCantidadToolStripMenuItem3_Click(sender As Object, e As EventArgs) Handles PorCantidadToolStripMenuItem3.Click
        ' Per-client quantity ranking. It deliberately or otherwise reuses the module name from
        ' the handler opening RankingVentaCantidad, so both entries answer to the same check.
        Dim ranking As New RankingVentaCantidadCliente()
        ModuloCodigo = "Ranking de Venta por Cantidad"

        If sentFuncion.Entrar_OpciondeMenu(UsuCodigo, ModuloCodigo, EmpCodigo, NumSistemas) = 0 Then
            MsgBox("Acceso Denegado", MsgBoxStyle.Critical, "Control de Acceso")
        Else
            AbreForm(ranking)
            If sentFuncion.Otorgarpermisos_reportes(ModuloCodigo, NumSistemas, UsuCodigo, "MODULOS", "USUARIO", "SISTEMAS", "MODULOUSUARIO", ranking.cmdMostrar, EmpCodigo) = False Then MsgBox("Usuario no tiene Permiso", 64, "Error")
        End If
    End Sub

    Private Sub PorImporteToolStripMenuItem3_Click(sender As Object, e As EventArgs) Handles PorImporteToolStripMenuItem3.Click
        Dim ranking As New RankingVentaImporteCliente()
        ' Same module string as the non-client by-amount ranking. Editing it in only one of the
        ' two handlers would make them diverge in access.
        ModuloCodigo = "Ranking de Venta por Importe"

        If sentFuncion.Entrar_OpciondeMenu(UsuCodigo, ModuloCodigo, EmpCodigo, NumSistemas) = 0 Then
            MsgBox("Acceso Denegado", MsgBoxStyle.Critical, "Control de Acceso")
        Else
            AbreForm(ranking)
            If sentFuncion.Otorgarpermisos_reportes(ModuloCodigo, NumSistemas, UsuCodigo, "MODULOS", "USUARIO", "SISTEMAS", "MODULOUSUARIO", ranking.cmdMostrar, EmpCodigo) = False Then MsgBox("Usuario no tiene Permiso", 64, "Error")
        End If
    End Sub

    Private Sub MejorHoraDeVentaToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles MejorHoraDeVentaToolStripMenuItem.Click
        ' RankingMejorHoraVenta is gated under its own module name, independent of the quantity
        ' and amount rankings.
        Dim ranking As New RankingMejorHoraVenta()
        ModuloCodigo = "Ranking de Mejor Hora de Venta"

        If sentFuncion.Entrar_OpciondeMenu(UsuCodigo, ModuloCodigo, EmpCodigo, NumSistemas) = 0 Then
            MsgBox("Acceso Denegado", MsgBoxStyle.Critical, "Control de Acceso")
        Else
            AbreForm(ranking)
            If sentFuncion.Otorgarpermisos_reportes(ModuloCodigo, NumSistemas, UsuCodigo, "MODULOS", "USUARIO", "SISTEMAS", "MODULOUSUARIO", ranking.cmdMostrar, EmpCodigo) = False Then MsgBox("Usuario no tiene Permiso", 64, "Error")
        End If
    End Sub

    Private Sub MejorDíaDeVentaToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles MejorDíaDeVentaToolStripMenuItem.Click
        Dim ranking As New RankingMejorDiaVenta()
        ' The string is passed exactly as written, with "Dia" unaccented, unlike the menu item
        ' name MejorDíaDeVentaToolStripMenuItem. Any change to its spelling changes what both
        ' sentFuncion calls receive.
        ModuloCodigo = "Ranking de Mejor Dia de Venta"

        If sentFuncion.Entrar_OpciondeMenu(UsuCodigo, ModuloCodigo, EmpCodigo, NumSistemas) = 0 Then
            MsgBox("Acceso Denegado", MsgBoxStyle.Critical, "Control de Acceso")
        Else
            AbreForm(ranking)
            ' Last handler of the file. It follows the same order as the rest: open the form
            ' first, then report a missing report permission with an informational box.
            If sentFuncion.Otorgarpermisos_reportes(ModuloCodigo, NumSistemas, UsuCodigo, "MODULOS", "USUARIO", "SISTEMAS", "MODULOUSUARIO", ranking.cmdMostrar, EmpCodigo) = False Then MsgBox("Usuario no tiene Permiso", 64, "Error")
        End If
    End Sub
End Class
End Namespace

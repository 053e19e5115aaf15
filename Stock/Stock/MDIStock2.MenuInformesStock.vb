' Handles the report entries of the stock MDI menu, one click handler per menu item. Each handler
' builds the report or range form for its item and sets the class-level ModuloCodigo to a module
' name. It then asks sentFuncion.Entrar_OpciondeMenu whether user UsuCodigo may enter that module
' for company EmpCodigo and system NumSistemas. A zero result shows an access-denied box and the
' form goes no further; otherwise the form goes to AbreForm, and then Otorgarpermisos_reportes
' checks the same module against the form's cmdMostrar button. Several items reuse one module
' name, so they share a single permission.
#Region "Imports"

Imports Funcion.Funcion
Imports Funcion.Fechas
Imports FuncionBaseDatos.FuncionBasedeDatos
Imports MetroFramework
Imports Stock.Reportes



#End Region

Namespace Stock
Partial Public Class MDIStock2
    Inherits MetroFramework.Forms.MetroForm

    ''' <summary>
    ''' Opens the range form for products without movement, gated by the "Producto" module. As in
    ''' every handler here, the form is constructed before the access check, so its constructor runs
    ''' even when access is then denied.
    ''' </summary>
    Private Sub ControlDeProductosSinMovimientosToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles ControlDeProductosSinMovimientosToolStripMenuItem.Click
        Dim f As RangoProductoSinMovimiento

        f = New RangoProductoSinMovimiento
        ' ModuloCodigo is class-level state read by both permission calls below, so it has to be
        ' assigned first; without this line they would test whatever module the previous click
        ' left behind.
        ModuloCodigo = "Producto"
        ' Only a return of exactly 0 denies entry; any other value, including a negative one,
        ' falls through to the Else branch and opens the form.
        If sentFuncion.Entrar_OpciondeMenu(UsuCodigo, ModuloCodigo, EmpCodigo, NumSistemas) = 0 Then
            MsgBox("Acceso Denegado", MsgBoxStyle.Critical, "Control de Acceso")
        Else

            ' AbreForm runs before the report permission check, so when that check later returns
            ' False the message appears after the form has already been handed over.
            AbreForm(f)
            ' The call receives the module, system, user and company values, four fixed names and
            ' the form's cmdMostrar button. Only a False result is acted on, by showing an
            ' information box; the handler does nothing else with the outcome.
            If sentFuncion.Otorgarpermisos_reportes(ModuloCodigo, NumSistemas, UsuCodigo, "MODULOS", "USUARIO", "SISTEMAS", "MODULOUSUARIO", f.cmdMostrar, EmpCodigo) = False Then MsgBox("Usuario no tiene Permiso", MsgBoxStyle.Information, "Error")


        End If
    End Sub

    ''' <summary>
    ''' Same sequence for the sale price list form, gated by the "Listado de Precios" module name.
    ''' </summary>
    Private Sub ListaDePreciosToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles ListaDePreciosToolStripMenuItem.Click
        Dim f As ListaPreciosVenta

        f = New ListaPreciosVenta
        ' The module name must match the text stored for this option exactly, since it is the only
        ' thing that ties this menu item to its permission.
        ModuloCodigo = "Listado de Precios"
        If sentFuncion.Entrar_OpciondeMenu(UsuCodigo, ModuloCodigo, EmpCodigo, NumSistemas) = 0 Then
            MsgBox("Acceso Denegado", MsgBoxStyle.Critical, "Control de Acceso")
        Else

            ' The form reaches AbreForm only after Entrar_OpciondeMenu returned a non-zero value
            ' for the module just set.
            AbreForm(f)
            If sentFuncion.Otorgarpermisos_reportes(ModuloCodigo, NumSistemas, UsuCodigo, "MODULOS", "USUARIO", "SISTEMAS", "MODULOUSUARIO", f.cmdMostrar, EmpCodigo) = False Then MsgBox("Usuario no tiene Permiso", MsgBoxStyle.Information, "Error")


        End If
    End Sub

    ''' <summary>
    ''' Opens the per-branch product stock range form under the "Existencia de Productos por
    ''' Sucursal" module.
    ''' </summary>
    Private Sub ExistenciaDeProductosPorSucursalToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles ExistenciaDeProductosPorSucursalToolStripMenuItem.Click
        Dim f As RangoProductoPorSucursalDep

        f = New RangoProductoPorSucursalDep
        ModuloCodigo = "Existencia de Productos por Sucursal"
        If sentFuncion.Entrar_OpciondeMenu(UsuCodigo, ModuloCodigo, EmpCodigo, NumSistemas) = 0 Then
            MsgBox("Acceso Denegado", MsgBoxStyle.Critical, "Control de Acceso")
        Else

            ' cmdMostrar is read from the form after AbreForm, so the button passed to the report
            ' check belongs to this same instance.
            AbreForm(f)
            If sentFuncion.Otorgarpermisos_reportes(ModuloCodigo, NumSistemas, UsuCodigo, "MODULOS", "USUARIO", "SISTEMAS", "MODULOUSUARIO", f.cmdMostrar, EmpCodigo) = False Then MsgBox("Usuario no tiene Permiso", MsgBoxStyle.Information, "Error")


        End If
    End Sub

    ''' <summary>
    ''' Opens the valued stock report form under its own "Stock Valorizado" module.
    ''' </summary>
    Private Sub StockValorizadoToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles StockValorizadoToolStripMenuItem.Click
        Dim f As StockValorizado

        f = New StockValorizado
        ModuloCodigo = "Stock Valorizado"
        If sentFuncion.Entrar_OpciondeMenu(UsuCodigo, ModuloCodigo, EmpCodigo, NumSistemas) = 0 Then
            MsgBox("Acceso Denegado", MsgBoxStyle.Critical, "Control de Acceso")
        Else

            AbreForm(f)
            ' The literal names passed here are identical in every handler; only ModuloCodigo and
            ' the form instance change from item to item.
            If sentFuncion.Otorgarpermisos_reportes(ModuloCodigo, NumSistemas, UsuCodigo, "MODULOS", "USUARIO", "SISTEMAS", "MODULOUSUARIO", f.cmdMostrar, EmpCodigo) = False Then MsgBox("Usuario no tiene Permiso", MsgBoxStyle.Information, "Error")


        End If
    End Sub

    ''' <summary>
    ''' Opens the article sheet form, gated by "Ficha de Articulo"; the module text is written
    ''' without an accent even though the menu item name has one.
    ''' </summary>
    Private Sub FichaDelArtículoToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles FichaDelArtículoToolStripMenuItem.Click
        Dim f As FichaArticulo

        f = New FichaArticulo
        ModuloCodigo = "Ficha de Articulo"
        If sentFuncion.Entrar_OpciondeMenu(UsuCodigo, ModuloCodigo, EmpCodigo, NumSistemas) = 0 Then
            MsgBox("Acceso Denegado", MsgBoxStyle.Critical, "Control de Acceso")
        Else

            AbreForm(f)
            ' A False result only shows a message here, with no early exit, so the sub simply ends
            ' afterwards either way.
            If sentFuncion.Otorgarpermisos_reportes(ModuloCodigo, NumSistemas, UsuCodigo, "MODULOS", "USUARIO", "SISTEMAS", "MODULOUSUARIO", f.cmdMostrar, EmpCodigo) = False Then MsgBox("Usuario no tiene Permiso", MsgBoxStyle.Information, "Error")


        End If
    End Sub

    ''' <summary>
    ''' Opens the load control form for stock adjustments. Its module name is also used by
    ''' ResumenPorCuentaContableToolStripMenuItem_Click, so both items pass or fail the same checks.
    ''' </summary>
    Private Sub CargaToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles CargaToolStripMenuItem.Click
        Dim f As ControlCargaAjustes

        f = New ControlCargaAjustes
        ModuloCodigo = "Control de Carga de Ajustes"
        If sentFuncion.Entrar_OpciondeMenu(UsuCodigo, ModuloCodigo, EmpCodigo, NumSistemas) = 0 Then
            MsgBox("Acceso Denegado", MsgBoxStyle.Critical, "Control de Acceso")
        Else

            ' AbreForm is reached only on the Else branch, after a non-zero answer from the entry
            ' check.
            AbreForm(f)
            If sentFuncion.Otorgarpermisos_reportes(ModuloCodigo, NumSistemas, UsuCodigo, "MODULOS", "USUARIO", "SISTEMAS", "MODULOUSUARIO", f.cmdMostrar, EmpCodigo) = False Then MsgBox("Usuario no tiene Permiso", MsgBoxStyle.Information, "Error")


        End If
    End Sub

    ''' <summary>
    ''' Opens the adjustments movement range form under "Movimiento de Productos en Ajustes", a
    ''' module separate from the adjustments load control.
    ''' </summary>
    Private Sub MovimientoToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles MovimientoToolStripMenuItem.Click
        Dim f As RangoMovimientoAjustes

        f = New RangoMovimientoAjustes
        ModuloCodigo = "Movimiento de Productos en Ajustes"
        If sentFuncion.Entrar_OpciondeMenu(UsuCodigo, ModuloCodigo, EmpCodigo, NumSistemas) = 0 Then
            MsgBox("Acceso Denegado", MsgBoxStyle.Critical, "Control de Acceso")
        Else

            AbreForm(f)
            ' The report check runs against "Movimiento de Productos en Ajustes", the value
            ' assigned a few lines above.
            If sentFuncion.Otorgarpermisos_reportes(ModuloCodigo, NumSistemas, UsuCodigo, "MODULOS", "USUARIO", "SISTEMAS", "MODULOUSUARIO", f.cmdMostrar, EmpCodigo) = False Then MsgBox("Usuario no tiene Permiso", MsgBoxStyle.Information, "Error")


        End If
    End Sub

    ''' <summary>
    ''' Opens the per-account adjustment summary range form, but under the module "Control de Carga
    ''' de Ajustes". A user allowed into the adjustments load control is therefore allowed here too,
    ''' and the same holds for the cmdMostrar check.
    ''' </summary>
    Private Sub ResumenPorCuentaContableToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles ResumenPorCuentaContableToolStripMenuItem.Click
        Dim f As RangoResumenAjusteCuenta

        f = New RangoResumenAjusteCuenta
        ' Reuses the adjustments load control module name rather than a name of its own, which is
        ' what links the two permissions.
        ModuloCodigo = "Control de Carga de Ajustes"
        If sentFuncion.Entrar_OpciondeMenu(UsuCodigo, ModuloCodigo, EmpCodigo, NumSistemas) = 0 Then
            MsgBox("Acceso Denegado", MsgBoxStyle.Critical, "Control de Acceso")
        Else

            AbreForm(f)
            If sentFuncion.Otorgarpermisos_reportes(ModuloCodigo, NumSistemas, UsuCodigo, "MODULOS", "USUARIO", "SISTEMAS", "MODULOUSUARIO", f.cmdMostrar, EmpCodigo) = False Then MsgBox("Usuario no tiene Permiso", MsgBoxStyle.Information, "Error")


        End If
    End Sub

    ''' <summary>
    ''' Opens the inventory-taking form under "Toma de Inventario". It follows the same construct,
    ''' check, open, check-report order as the other handlers.
    ''' </summary>
    Private Sub TomaDeInventarioToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles TomaDeInventarioToolStripMenuItem.Click
        Dim f As TomaInventario

        f = New TomaInventario
        ModuloCodigo = "Toma de Inventario"
        If sentFuncion.Entrar_OpciondeMenu(UsuCodigo, ModuloCodigo, EmpCodigo, NumSistemas) = 0 Then
            MsgBox("Acceso Denegado", MsgBoxStyle.Critical, "Control de Acceso")
        Else

            ' The entry check is what blocks this form; the second check only concerns the report
            ' button.
            AbreForm(f)
            If sentFuncion.Otorgarpermisos_reportes(ModuloCodigo, NumSistemas, UsuCodigo, "MODULOS", "USUARIO", "SISTEMAS", "MODULOUSUARIO", f.cmdMostrar, EmpCodigo) = False Then MsgBox("Usuario no tiene Permiso", MsgBoxStyle.Information, "Error")


        End If
    End Sub

    ''' <summary>
    ''' Opens the inventory load control form. The number suffix in the handler name separates it
    ''' from the adjustments and transfers load items, which have their own module names.
    ''' </summary>
    Private Sub CargaToolStripMenuItem1_Click(sender As Object, e As EventArgs) Handles CargaToolStripMenuItem1.Click
        Dim f As ControlCargaInventario

        f = New ControlCargaInventario
        ModuloCodigo = "Control de Carga de Inventario"
        If sentFuncion.Entrar_OpciondeMenu(UsuCodigo, ModuloCodigo, EmpCodigo, NumSistemas) = 0 Then
            MsgBox("Acceso Denegado", MsgBoxStyle.Critical, "Control de Acceso")
        Else

            AbreForm(f)
            ' The report check receives the module string set for the inventory load control.
            If sentFuncion.Otorgarpermisos_reportes(ModuloCodigo, NumSistemas, UsuCodigo, "MODULOS", "USUARIO", "SISTEMAS", "MODULOUSUARIO", f.cmdMostrar, EmpCodigo) = False Then MsgBox("Usuario no tiene Permiso", MsgBoxStyle.Information, "Error")


        End If
    End Sub

    ''' <summary>
    ''' Opens the inventory movement range form under "Movimiento de Productos en Inventario".
    ''' </summary>
    Private Sub MovimientoToolStripMenuItem1_Click(sender As Object, e As EventArgs) Handles MovimientoToolStripMenuItem1.Click
        Dim f As RangoMovimientoInventario

        f = New RangoMovimientoInventario
        ModuloCodigo = "Movimiento de Productos en Inventario"
        If sentFuncion.Entrar_OpciondeMenu(UsuCodigo, ModuloCodigo, EmpCodigo, NumSistemas) = 0 Then
            MsgBox("Acceso Denegado", MsgBoxStyle.Critical, "Control de Acceso")
        Else

            AbreForm(f)
            ' The result of Entrar_OpciondeMenu is compared to 0, never stored, so the same query
            ' runs again on every click of this item.
            If sentFuncion.Otorgarpermisos_reportes(ModuloCodigo, NumSistemas, UsuCodigo, "MODULOS", "USUARIO", "SISTEMAS", "MODULOUSUARIO", f.cmdMostrar, EmpCodigo) = False Then MsgBox("Usuario no tiene Permiso", MsgBoxStyle.Information, "Error")


        End If
    End Sub

    ''' <summary>
    ''' Opens the inventory difference range form, gated by "Control de Carga de Inventario", the
    ''' same module as CargaToolStripMenuItem1_Click. Both items are granted or denied together.
    ''' </summary>
    Private Sub DiferenciaDeInventarioToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles DiferenciaDeInventarioToolStripMenuItem.Click
        Dim f As RangoAjusteInventario

        f = New RangoAjusteInventario
        ' This string must stay identical to the one in the inventory load control handler for the
        ' two items to keep sharing a permission.
        ModuloCodigo = "Control de Carga de Inventario"
        If sentFuncion.Entrar_OpciondeMenu(UsuCodigo, ModuloCodigo, EmpCodigo, NumSistemas) = 0 Then
            MsgBox("Acceso Denegado", MsgBoxStyle.Critical, "Control de Acceso")
        Else

            AbreForm(f)
            If sentFuncion.Otorgarpermisos_reportes(ModuloCodigo, NumSistemas, UsuCodigo, "MODULOS", "USUARIO", "SISTEMAS", "MODULOUSUARIO", f.cmdMostrar, EmpCodigo) = False Then MsgBox("Usuario no tiene Permiso", MsgBoxStyle.Information, "Error")


        End If
    End Sub

    ''' <summary>
    ''' Opens the transfers load control form under "Control de Carga de Transferencias", which is
    ''' also used by the per-account transfer summary item.
    ''' </summary>
    Private Sub CargaToolStripMenuItem2_Click(sender As Object, e As EventArgs) Handles CargaToolStripMenuItem2.Click
        Dim f As ControlCargaTransferencia

        f = New ControlCargaTransferencia
        ModuloCodigo = "Control de Carga de Transferencias"
        If sentFuncion.Entrar_OpciondeMenu(UsuCodigo, ModuloCodigo, EmpCodigo, NumSistemas) = 0 Then
            MsgBox("Acceso Denegado", MsgBoxStyle.Critical, "Control de Acceso")
        Else

            ' The form is handed to AbreForm only when the transfers load module was not denied.
            AbreForm(f)
            If sentFuncion.Otorgarpermisos_reportes(ModuloCodigo, NumSistemas, UsuCodigo, "MODULOS", "USUARIO", "SISTEMAS", "MODULOUSUARIO", f.cmdMostrar, EmpCodigo) = False Then MsgBox("Usuario no tiene Permiso", MsgBoxStyle.Information, "Error")


        End If
    End Sub

    ''' <summary>
    ''' Opens the transfer movement form under "Movimiento de Productos en Transferencia"; unlike
    ''' most items, its form type name has no Rango prefix.
    ''' </summary>
    Private Sub MovimientoToolStripMenuItem2_Click(sender As Object, e As EventArgs) Handles MovimientoToolStripMenuItem2.Click
        Dim f As MovimientoTransferenciasCheck

        f = New MovimientoTransferenciasCheck
        ModuloCodigo = "Movimiento de Productos en Transferencia"
        If sentFuncion.Entrar_OpciondeMenu(UsuCodigo, ModuloCodigo, EmpCodigo, NumSistemas) = 0 Then
            MsgBox("Acceso Denegado", MsgBoxStyle.Critical, "Control de Acceso")
        Else

            AbreForm(f)
            ' The report check receives this form's cmdMostrar together with the transfer movement
            ' module string.
            If sentFuncion.Otorgarpermisos_reportes(ModuloCodigo, NumSistemas, UsuCodigo, "MODULOS", "USUARIO", "SISTEMAS", "MODULOUSUARIO", f.cmdMostrar, EmpCodigo) = False Then MsgBox("Usuario no tiene Permiso", MsgBoxStyle.Information, "Error")


        End If
    End Sub

    ''' <summary>
    ''' Opens the per-account transfer summary range form under "Control de Carga de
    ''' Transferencias", so its access follows the transfers load control item.
    ''' </summary>
    Private Sub ResumenPorCuentaContableToolStripMenuItem1_Click(sender As Object, e As EventArgs) Handles ResumenPorCuentaContableToolStripMenuItem1.Click
        Dim f As RangoResumenTransferenciaCuenta

        f = New RangoResumenTransferenciaCuenta
        ' Shared module name: changing it here without changing the transfers load handler would
        ' give this item a separate permission.
        ModuloCodigo = "Control de Carga de Transferencias"
        If sentFuncion.Entrar_OpciondeMenu(UsuCodigo, ModuloCodigo, EmpCodigo, NumSistemas) = 0 Then
            MsgBox("Acceso Denegado", MsgBoxStyle.Critical, "Control de Acceso")
        Else

            AbreForm(f)
            If sentFuncion.Otorgarpermisos_reportes(ModuloCodigo, NumSistemas, UsuCodigo, "MODULOS", "USUARIO", "SISTEMAS", "MODULOUSUARIO", f.cmdMostrar, EmpCodigo) = False Then MsgBox("Usuario no tiene Permiso", MsgBoxStyle.Information, "Error")


        End If
    End Sub

    ''' <summary>
    ''' Opens the purchase order load control range form under "Control de Carga de Orden". The
    ''' permission checks use only this shortened module name, not the menu caption.
    ''' </summary>
    Private Sub OrdenDeCompraToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles OrdenDeCompraToolStripMenuItem.Click
        Dim f As RangoControlCargaOrdenesCompra

        f = New RangoControlCargaOrdenesCompra
        ModuloCodigo = "Control de Carga de Orden"
        If sentFuncion.Entrar_OpciondeMenu(UsuCodigo, ModuloCodigo, EmpCodigo, NumSistemas) = 0 Then
            MsgBox("Acceso Denegado", MsgBoxStyle.Critical, "Control de Acceso")
        Else

            AbreForm(f)
            ' The report check runs against "Control de Carga de Orden", the module set above.
            If sentFuncion.Otorgarpermisos_reportes(ModuloCodigo, NumSistemas, UsuCodigo, "MODULOS", "USUARIO", "SISTEMAS", "MODULOUSUARIO", f.cmdMostrar, EmpCodigo) = False Then MsgBox("Usuario no tiene Permiso", MsgBoxStyle.Information, "Error")


        End If
    End Sub

    ''' <summary>
    ''' Opens the purchase order movement range form under "Movimiento Orden de Compra".
    ''' </summary>
    Private Sub MovimientoToolStripMenuItem3_Click(sender As Object, e As EventArgs) Handles MovimientoToolStripMenuItem3.Click
        Dim f As RangoMovimientoOrdenCompra

        f = New RangoMovimientoOrdenCompra
        ModuloCodigo = "Movimiento Orden de Compra"
        If sentFuncion.Entrar_OpciondeMenu(UsuCodigo, ModuloCodigo, EmpCodigo, NumSistemas) = 0 Then
            MsgBox("Acceso Denegado", MsgBoxStyle.Critical, "Control de Acceso")
        Else

            AbreForm(f)
            ' Same report permission call, this time against the purchase order movement module.
            If sentFuncion.Otorgarpermisos_reportes(ModuloCodigo, NumSistemas, UsuCodigo, "MODULOS", "USUARIO", "SISTEMAS", "MODULOUSUARIO", f.cmdMostrar, EmpCodigo) = False Then MsgBox("Usuario no tiene Permiso", MsgBoxStyle.Information, "Error")


        End If
    End Sub

    ''' <summary>
    ''' Opens the ControlCargaCompras2 form under "Control de Carga de Compras"; the handler depends
    ''' on that form exposing a cmdMostrar member.
    ''' </summary>
    Private Sub CargaToolStripMenuItem4_Click(sender As Object, e As EventArgs) Handles CargaToolStripMenuItem4.Click
        Dim f As ControlCargaCompras2

        f = New ControlCargaCompras2
        ModuloCodigo = "Control de Carga de Compras"
        If sentFuncion.Entrar_OpciondeMenu(UsuCodigo, ModuloCodigo, EmpCodigo, NumSistemas) = 0 Then
            MsgBox("Acceso Denegado", MsgBoxStyle.Critical, "Control de Acceso")
        Else

            AbreForm(f)
            ' The purchases load module string is what both checks here test against.
            If sentFuncion.Otorgarpermisos_reportes(ModuloCodigo, NumSistemas, UsuCodigo, "MODULOS", "USUARIO", "SISTEMAS", "MODULOUSUARIO", f.cmdMostrar, EmpCodigo) = False Then MsgBox("Usuario no tiene Permiso", MsgBoxStyle.Information, "Error")


        End If
    End Sub

    ''' <summary>
    ''' Opens the purchases movement form under "Movimiento de Productos en Compra".
    ''' </summary>
    Private Sub MovimientoToolStripMenuItem4_Click(sender As Object, e As EventArgs) Handles MovimientoToolStripMenuItem4.Click
        Dim f As MovimientoCompras

        f = New MovimientoCompras
        ModuloCodigo = "Movimiento de Productos en Compra"
        If sentFuncion.Entrar_OpciondeMenu(UsuCodigo, ModuloCodigo, EmpCodigo, NumSistemas) = 0 Then
            MsgBox("Acceso Denegado", MsgBoxStyle.Critical, "Control de Acceso")
        Else

            AbreForm(f)
            ' The report check runs after AbreForm, so a denied report permission shows its box
            ' after the form has been passed on.
            If sentFuncion.Otorgarpermisos_reportes(ModuloCodigo, NumSistemas, UsuCodigo, "MODULOS", "USUARIO", "SISTEMAS", "MODULOUSUARIO", f.cmdMostrar, EmpCodigo) = False Then MsgBox("Usuario no tiene Permiso", MsgBoxStyle.Information, "Error")


        End If
    End Sub

    ''' <summary>
    ''' Opens the per-voucher purchases summary range form under "Resumen de Compras"; the
    ''' per-account purchases summary below uses that module too.
    ''' </summary>
    Private Sub ResumenPorComprobanteToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles ResumenPorComprobanteToolStripMenuItem.Click
        Dim f As RangoComprasIVA

        f = New RangoComprasIVA
        ModuloCodigo = "Resumen de Compras"
        If sentFuncion.Entrar_OpciondeMenu(UsuCodigo, ModuloCodigo, EmpCodigo, NumSistemas) = 0 Then
            MsgBox("Acceso Denegado", MsgBoxStyle.Critical, "Control de Acceso")
        Else

            AbreForm(f)
            ' The report check runs against "Resumen de Compras", the value set for this item.
            If sentFuncion.Otorgarpermisos_reportes(ModuloCodigo, NumSistemas, UsuCodigo, "MODULOS", "USUARIO", "SISTEMAS", "MODULOUSUARIO", f.cmdMostrar, EmpCodigo) = False Then MsgBox("Usuario no tiene Permiso", MsgBoxStyle.Information, "Error")


        End If
    End Sub

    ''' <summary>
    ''' Opens the per-account purchases summary range form under "Resumen de Compras", so it is
    ''' granted or denied together with the per-voucher summary.
    ''' </summary>
    Private Sub ResumenPorCuentaContableToolStripMenuItem2_Click(sender As Object, e As EventArgs) Handles ResumenPorCuentaContableToolStripMenuItem2.Click
        Dim f As RangoResumenCompraCuenta

        f = New RangoResumenCompraCuenta
        ' Sharing this string with ResumenPorComprobanteToolStripMenuItem_Click means one
        ' permission entry covers both summary reports.
        ModuloCodigo = "Resumen de Compras"
        If sentFuncion.Entrar_OpciondeMenu(UsuCodigo, ModuloCodigo, EmpCodigo, NumSistemas) = 0 Then
            MsgBox("Acceso Denegado", MsgBoxStyle.Critical, "Control de Acceso")
        Else

            AbreForm(f)
            ' Last handler: the same report permission call, again on the shared "Resumen de
            ' Compras" module.
            If sentFuncion.Otorgarpermisos_reportes(ModuloCodigo, NumSistemas, UsuCodigo, "MODULOS", "USUARIO", "SISTEMAS", "MODULOUSUARIO", f.cmdMostrar, EmpCodigo) = False Then MsgBox("Usuario no tiene Permiso", MsgBoxStyle.Information, "Error")


        End If
    End Sub
End Class
End Namespace

' Handles menu clicks of the main MDI window that open geographic, catalog, client, supplier,
' staff and price maintenance screens, and every handler follows the same three-step path. It
' first writes a module name into the shared ModuloCodigo field and asks
' sentFuncion.Entrar_OpciondeMenu whether the current user (UsuCodigo), company (EmpCodigo) and
' system (NumSistemas) may enter that module; a result of zero ends with an access-denied message.
' Otherwise the form is shown through AbreForm. Then sentFuncion.Otorgarpermisos_sin_reporte
' receives the same module name plus eight buttons. ModuloCodigo must hold the right name before
' each of the two calls, since both take it as their module argument.
Imports BD
Imports MetroFramework
Imports System.Data.SqlClient
Imports MetroFormCustomControls
Imports WinPopup
Imports sentLimiteCredito
Imports TxtMoneda
Imports SentRangoComprobanteDetalle
Imports SentAjustes
Imports Fecha
Imports SentDevolucion
Imports ZalroRex
Imports FE
Imports SentPresupuesto
Imports SentVentas
Imports sentEntregaMercaderia
Imports SentRangoComprobante
Imports CrystalDecisions.Windows.Forms
Imports CrystalDecisions.CrystalReports.Engine
Imports CrystalDecisions.Shared
Imports SentInformes
Imports SentConfiguracion
Imports SentPendientesEnvios
Imports SentProducto
Imports SentCategoria
Imports QuaneRio
Imports SentCiudad
Imports SentPais
Imports SentClientes
Imports TxtConta
Imports SentClientesCtaBancaria
Imports SentCobrador
Imports cmdCargar
Imports cmdNuevo
Imports cmdBorrar
Imports cmdGrabar
Imports SentColores
Imports SentCompras
Imports SentOrdenCompra
Imports SentCompraImportacion
Imports SentConcepto
Imports SentCondicionCompra
Imports SentPrecioVenta
Imports SentIva
Imports sentCotizaciones
Imports SentCuentaProductoSucursal
Imports SentDepartamento
Imports SentTransferencias
Imports sentDescuentoClienteProducto
Imports sentDescuentoProducto
Imports Reportes
Imports SentDevolucionCompra
Imports SentDevolucionEnvase

Namespace Stock
Partial Public Class MDIStock2
    Inherits MetroFramework.Forms.MetroForm

    ''' <summary>
    ''' Opens the price-priority screen. On a zero access result the form instance is constructed
    ''' but never opened. A False result from the permission call does not close the screen; the
    ''' handler only shows an informational message while the form stays on screen.
    ''' </summary>
    Private Sub PrioridadDePreciosToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles PrioridadDePreciosToolStripMenuItem.Click
        Dim frmPrioridad As New PrecioPrioridad

        ' ModuloCodigo is a shared field, not a local, so this value outlives the handler and is
        ' overwritten by the next menu click that assigns it.
        ModuloCodigo = "Prioridad de Precios"
        ' Only an exact zero counts as denial; any other returned value lets the handler go on and
        ' open the form.
        If sentFuncion.Entrar_OpciondeMenu(UsuCodigo, ModuloCodigo, EmpCodigo, NumSistemas) = 0 Then
            MsgBox("Acceso Denegado", MsgBoxStyle.Critical, "Control de Acceso")
        Else
            ' The form is opened before permissions are requested, so the buttons handed to the
            ' permission call belong to the instance the user is now looking at.
            AbreForm(frmPrioridad)
            ' The four literal names and the argument order are identical in every handler here.
            ' The eight buttons are passed by position (cmdAnterior, cmdPrimero, cmdSiguiente,
            ' cmdUltimo, cmdEliminar, cmdBuscar, cmdNuevo, cmdModificar), so any new handler must
            ' keep that order to match the parameter list.
            If sentFuncion.Otorgarpermisos_sin_reporte(ModuloCodigo, NumSistemas, UsuCodigo, "MODULOS", "USUARIO", "SISTEMAS", "MODULOUSUARIO", frmPrioridad.cmdAnterior, frmPrioridad.cmdPrimero, frmPrioridad.cmdSiguiente, frmPrioridad.cmdUltimo, frmPrioridad.cmdEliminar, frmPrioridad.cmdBuscar, frmPrioridad.cmdNuevo, frmPrioridad.cmdModificar, EmpCodigo) = False Then
                MsgBox("Usuario no tiene Permiso", vbInformation, "Error")
            End If
        End If
    End Sub

    ''' <summary>
    ''' Opens MantenimientoProductos under the module code 'Lista de Precios', which is also used by
    ''' the price-list type and price maintenance handlers further down. One access rule therefore
    ''' governs all three menu items.
    ''' </summary>
    Private Sub PorcentajePorProductoToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles PorcentajePorProductoToolStripMenuItem.Click
        Dim frm As New MantenimientoProductos
        ' These two buttons are new local instances placed on no form. They occupy the last two
        ' button positions of the permission call, so whatever that call sets on them does not
        ' reach the opened MantenimientoProductos form.
        Dim cmdNuevo As New CustomButton
        Dim cmdModificar As New CustomButton

        ModuloCodigo = "Lista de Precios"
        If sentFuncion.Entrar_OpciondeMenu(UsuCodigo, ModuloCodigo, EmpCodigo, NumSistemas) = 0 Then
            MsgBox("Acceso Denegado", MsgBoxStyle.Critical, "Control de Acceso")
        Else
            AbreForm(frm)
            ' frm.cmdbuscar is written in lower case; Visual Basic names are case-insensitive, so
            ' it binds to the same member that other handlers spell cmdBuscar.
            If sentFuncion.Otorgarpermisos_sin_reporte(ModuloCodigo, NumSistemas, UsuCodigo, "MODULOS", "USUARIO", "SISTEMAS", "MODULOUSUARIO", frm.cmdAnterior, frm.cmdPrimero, frm.cmdSiguiente, frm.cmdUltimo, frm.cmdEliminar, frm.cmdbuscar, cmdNuevo, cmdModificar, EmpCodigo) = False Then
                MsgBox("Usuario no tiene Permiso", vbInformation, "Error")
            End If
        End If
    End Sub

    ''' <summary>
    ''' Country screen, handled with the access check, then AbreForm, then the permission call. All
    ''' eight buttons come from the form itself.
    ''' </summary>
    Private Sub PaísToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles PaísToolStripMenuItem.Click
        Dim frm As New Pais

        ModuloCodigo = "País"
        If sentFuncion.Entrar_OpciondeMenu(UsuCodigo, ModuloCodigo, EmpCodigo, NumSistemas) = 0 Then
            MsgBox("Acceso Denegado", MsgBoxStyle.Critical, "Control de Acceso")
        Else
            AbreForm(frm)
            If sentFuncion.Otorgarpermisos_sin_reporte(ModuloCodigo, NumSistemas, UsuCodigo, "MODULOS", "USUARIO", "SISTEMAS", "MODULOUSUARIO", frm.cmdAnterior, frm.cmdPrimero, frm.cmdSiguiente, frm.cmdUltimo, frm.cmdEliminar, frm.cmdBuscar, frm.cmdNuevo, frm.cmdModificar, EmpCodigo) = False Then
                MsgBox("Usuario no tiene Permiso", vbInformation, "Error")
            End If
        End If
    End Sub

    ''' <summary>
    ''' Department screen, handled exactly like the country screen except for the module name and
    ''' the form type.
    ''' </summary>
    Private Sub DepartamentoToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles DepartamentoToolStripMenuItem.Click
        Dim frm As New Departamento

        ModuloCodigo = "Departamento"
        If sentFuncion.Entrar_OpciondeMenu(UsuCodigo, ModuloCodigo, EmpCodigo, NumSistemas) = 0 Then
            MsgBox("Acceso Denegado", MsgBoxStyle.Critical, "Control de Acceso")
        Else
            AbreForm(frm)
            If sentFuncion.Otorgarpermisos_sin_reporte(ModuloCodigo, NumSistemas, UsuCodigo, "MODULOS", "USUARIO", "SISTEMAS", "MODULOUSUARIO", frm.cmdAnterior, frm.cmdPrimero, frm.cmdSiguiente, frm.cmdUltimo, frm.cmdEliminar, frm.cmdBuscar, frm.cmdNuevo, frm.cmdModificar, EmpCodigo) = False Then
                MsgBox("Usuario no tiene Permiso", vbInformation, "Error")
            End If
        End If
    End Sub

    ''' <summary>
    ''' Zone screen; a denied user gets the critical message box and the Zona instance is discarded
    ''' without being shown.
    ''' </summary>
    Private Sub ZonaToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles ZonaToolStripMenuItem.Click
        Dim frm As New Zona

        ModuloCodigo = "Zona"
        If sentFuncion.Entrar_OpciondeMenu(UsuCodigo, ModuloCodigo, EmpCodigo, NumSistemas) = 0 Then
            MsgBox("Acceso Denegado", MsgBoxStyle.Critical, "Control de Acceso")
        Else
            AbreForm(frm)
            If sentFuncion.Otorgarpermisos_sin_reporte(ModuloCodigo, NumSistemas, UsuCodigo, "MODULOS", "USUARIO", "SISTEMAS", "MODULOUSUARIO", frm.cmdAnterior, frm.cmdPrimero, frm.cmdSiguiente, frm.cmdUltimo, frm.cmdEliminar, frm.cmdBuscar, frm.cmdNuevo, frm.cmdModificar, EmpCodigo) = False Then
                MsgBox("Usuario no tiene Permiso", vbInformation, "Error")
            End If
        End If
    End Sub

    ''' <summary>
    ''' City screen; the module name 'Ciudad' is the only value that ties this menu item to its row
    ''' of access rights.
    ''' </summary>
    Private Sub CiudadToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles CiudadToolStripMenuItem.Click
        Dim frm As New Ciudad

        ModuloCodigo = "Ciudad"
        If sentFuncion.Entrar_OpciondeMenu(UsuCodigo, ModuloCodigo, EmpCodigo, NumSistemas) = 0 Then
            MsgBox("Acceso Denegado", MsgBoxStyle.Critical, "Control de Acceso")
        Else
            AbreForm(frm)
            If sentFuncion.Otorgarpermisos_sin_reporte(ModuloCodigo, NumSistemas, UsuCodigo, "MODULOS", "USUARIO", "SISTEMAS", "MODULOUSUARIO", frm.cmdAnterior, frm.cmdPrimero, frm.cmdSiguiente, frm.cmdUltimo, frm.cmdEliminar, frm.cmdBuscar, frm.cmdNuevo, frm.cmdModificar, EmpCodigo) = False Then
                MsgBox("Usuario no tiene Permiso", vbInformation, "Error")
            End If
        End If
    End Sub

    ''' <summary>
    ''' Branch screen, with the same fixed button order passed to the permission call.
    ''' </summary>
    Private Sub SucursalToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles SucursalToolStripMenuItem.Click
        Dim frm As New Sucursal

        ModuloCodigo = "Sucursal"
        If sentFuncion.Entrar_OpciondeMenu(UsuCodigo, ModuloCodigo, EmpCodigo, NumSistemas) = 0 Then
            MsgBox("Acceso Denegado", MsgBoxStyle.Critical, "Control de Acceso")
        Else
            AbreForm(frm)
            If sentFuncion.Otorgarpermisos_sin_reporte(ModuloCodigo, NumSistemas, UsuCodigo, "MODULOS", "USUARIO", "SISTEMAS", "MODULOUSUARIO", frm.cmdAnterior, frm.cmdPrimero, frm.cmdSiguiente, frm.cmdUltimo, frm.cmdEliminar, frm.cmdBuscar, frm.cmdNuevo, frm.cmdModificar, EmpCodigo) = False Then
                MsgBox("Usuario no tiene Permiso", vbInformation, "Error")
            End If
        End If
    End Sub

    ''' <summary>
    ''' Product-state screen; the module name contains spaces and is passed as written, so it must
    ''' match the stored module name exactly.
    ''' </summary>
    Private Sub EstadoDelProductoToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles EstadoDelProductoToolStripMenuItem.Click
        Dim frm As New EstadoProducto

        ModuloCodigo = "Estado del Producto"
        If sentFuncion.Entrar_OpciondeMenu(UsuCodigo, ModuloCodigo, EmpCodigo, NumSistemas) = 0 Then
            MsgBox("Acceso Denegado", MsgBoxStyle.Critical, "Control de Acceso")
        Else
            AbreForm(frm)
            If sentFuncion.Otorgarpermisos_sin_reporte(ModuloCodigo, NumSistemas, UsuCodigo, "MODULOS", "USUARIO", "SISTEMAS", "MODULOUSUARIO", frm.cmdAnterior, frm.cmdPrimero, frm.cmdSiguiente, frm.cmdUltimo, frm.cmdEliminar, frm.cmdBuscar, frm.cmdNuevo, frm.cmdModificar, EmpCodigo) = False Then
                MsgBox("Usuario no tiene Permiso", vbInformation, "Error")
            End If
        End If
    End Sub

    ''' <summary>
    ''' Unit-of-measure screen, handled the same way as the other catalog screens.
    ''' </summary>
    Private Sub UnidadDeMedidaToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles UnidadDeMedidaToolStripMenuItem.Click
        Dim frm As New UnidadMedida

        ModuloCodigo = "Unidad de Medida"
        If sentFuncion.Entrar_OpciondeMenu(UsuCodigo, ModuloCodigo, EmpCodigo, NumSistemas) = 0 Then
            MsgBox("Acceso Denegado", MsgBoxStyle.Critical, "Control de Acceso")
        Else
            AbreForm(frm)
            If sentFuncion.Otorgarpermisos_sin_reporte(ModuloCodigo, NumSistemas, UsuCodigo, "MODULOS", "USUARIO", "SISTEMAS", "MODULOUSUARIO", frm.cmdAnterior, frm.cmdPrimero, frm.cmdSiguiente, frm.cmdUltimo, frm.cmdEliminar, frm.cmdBuscar, frm.cmdNuevo, frm.cmdModificar, EmpCodigo) = False Then
                MsgBox("Usuario no tiene Permiso", vbInformation, "Error")
            End If
        End If
    End Sub

    Private Sub DescuentoToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles DescuentoToolStripMenuItem.Click
        Dim frm As New DescuentoProducto

        ' The module code includes the percent sign and is passed verbatim to both calls. Changing
        ' the visible menu text would not change it; only this string links the item to its access
        ' rule.
        ModuloCodigo = "% Descuento"
        If sentFuncion.Entrar_OpciondeMenu(UsuCodigo, ModuloCodigo, EmpCodigo, NumSistemas) = 0 Then
            MsgBox("Acceso Denegado", MsgBoxStyle.Critical, "Control de Acceso")
        Else
            AbreForm(frm)
            If sentFuncion.Otorgarpermisos_sin_reporte(ModuloCodigo, NumSistemas, UsuCodigo, "MODULOS", "USUARIO", "SISTEMAS", "MODULOUSUARIO", frm.cmdAnterior, frm.cmdPrimero, frm.cmdSiguiente, frm.cmdUltimo, frm.cmdEliminar, frm.cmdBuscar, frm.cmdNuevo, frm.cmdModificar, EmpCodigo) = False Then
                MsgBox("Usuario no tiene Permiso", vbInformation, "Error")
            End If
        End If
    End Sub

    ''' <summary>
    ''' VAT-rate screen, with the same access, open and permission sequence.
    ''' </summary>
    Private Sub IVAToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles IVAToolStripMenuItem.Click
        Dim frm As New IVA

        ModuloCodigo = "IVA"
        If sentFuncion.Entrar_OpciondeMenu(UsuCodigo, ModuloCodigo, EmpCodigo, NumSistemas) = 0 Then
            MsgBox("Acceso Denegado", MsgBoxStyle.Critical, "Control de Acceso")
        Else
            AbreForm(frm)
            If sentFuncion.Otorgarpermisos_sin_reporte(ModuloCodigo, NumSistemas, UsuCodigo, "MODULOS", "USUARIO", "SISTEMAS", "MODULOUSUARIO", frm.cmdAnterior, frm.cmdPrimero, frm.cmdSiguiente, frm.cmdUltimo, frm.cmdEliminar, frm.cmdBuscar, frm.cmdNuevo, frm.cmdModificar, EmpCodigo) = False Then
                MsgBox("Usuario no tiene Permiso", vbInformation, "Error")
            End If
        End If
    End Sub


    ''' <summary>
    ''' Client screen. Unlike the handlers above, denial leaves through Exit Sub instead of an Else
    ''' branch, with the same effect: AbreForm is never reached.
    ''' </summary>
    Private Sub ClienteToolStripMenuItem1_Click(sender As Object, e As EventArgs) Handles ClienteToolStripMenuItem1.Click

        Dim cliente As New Cliente
        ModuloCodigo = "Cliente"
        If sentFuncion.Entrar_OpciondeMenu(UsuCodigo, ModuloCodigo, EmpCodigo, NumSistemas) = 0 Then
            MsgBox("Acceso Denegado", MsgBoxStyle.Critical, "Control de Acceso")
            Exit Sub
        End If

        ' The form is opened before the permission call, so that call works on the visible Cliente
        ' instance's buttons.
        AbreForm(cliente)

        ' The value is set again right before the permission call, so that call receives 'Cliente'
        ' even if AbreForm or the opened form has written to the shared field in between.
        ModuloCodigo = "Cliente"
        If Not sentFuncion.Otorgarpermisos_sin_reporte(ModuloCodigo, NumSistemas, UsuCodigo, "MODULOS", "USUARIO", "SISTEMAS", "MODULOUSUARIO", cliente.cmdAnterior, cliente.cmdPrimero, cliente.cmdSiguiente, cliente.cmdUltimo, cliente.cmdEliminar, cliente.cmdBuscar, cliente.cmdNuevo, cliente.cmdModificar, EmpCodigo) Then MsgBox("Usuario no tiene Permiso", MsgBoxStyle.Information, "Error")
        ' After the permission call the shared field holds 'Modificar Limite de Credito' instead
        ' of 'Cliente', and it keeps that value until some other code assigns ModuloCodigo again.
        ModuloCodigo = "Modificar Limite de Credito"

    End Sub

    ''' <summary>
    ''' Supplier screen; ModuloCodigo is assigned once and is read by both the access check and the
    ''' permission call.
    ''' </summary>
    Private Sub ProveedorToolStripMenuItem1_Click(sender As Object, e As EventArgs) Handles ProveedorToolStripMenuItem1.Click

        Dim prov As New Proveedor
        ModuloCodigo = "Proveedor"
        If sentFuncion.Entrar_OpciondeMenu(UsuCodigo, ModuloCodigo, EmpCodigo, NumSistemas) = 0 Then
            MsgBox("Acceso Denegado", MsgBoxStyle.Critical, "Control de Acceso")
            Exit Sub
        End If

        AbreForm(prov)

        ' The single-line If shows the message only when the permission call returns False. The
        ' supplier form stays open in either case.
        If Not sentFuncion.Otorgarpermisos_sin_reporte(ModuloCodigo, NumSistemas, UsuCodigo, "MODULOS", "USUARIO", "SISTEMAS", "MODULOUSUARIO", prov.cmdAnterior, prov.cmdPrimero, prov.cmdSiguiente, prov.cmdUltimo, prov.cmdEliminar, prov.cmdBuscar, prov.cmdNuevo, prov.cmdModificar, EmpCodigo) Then MsgBox("Usuario no tiene Permiso", MsgBoxStyle.Information, "Error")
    End Sub

    ''' <summary>
    ''' Debt-collector screen, following the early-exit pattern used by the client handler.
    ''' </summary>
    Private Sub CobradoToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles CobradoToolStripMenuItem.Click

        Dim cobrador As New Cobrador
        ModuloCodigo = "Cobrador"
        If sentFuncion.Entrar_OpciondeMenu(UsuCodigo, ModuloCodigo, EmpCodigo, NumSistemas) = 0 Then
            MsgBox("Acceso Denegado", MsgBoxStyle.Critical, "Control de Acceso")
            Exit Sub
        End If

        AbreForm(cobrador)

        If Not sentFuncion.Otorgarpermisos_sin_reporte(ModuloCodigo, NumSistemas, UsuCodigo, "MODULOS", "USUARIO", "SISTEMAS", "MODULOUSUARIO", cobrador.cmdAnterior, cobrador.cmdPrimero, cobrador.cmdSiguiente, cobrador.cmdUltimo, cobrador.cmdEliminar, cobrador.cmdBuscar, cobrador.cmdNuevo, cobrador.cmdModificar, EmpCodigo) Then MsgBox("Usuario no tiene Permiso", MsgBoxStyle.Information, "Error")

    End Sub

    ''' <summary>
    ''' Salesperson screen; the permission outcome only decides whether the message appears, not
    ''' whether the form is shown.
    ''' </summary>
    Private Sub VendedorToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles VendedorToolStripMenuItem.Click

        Dim vendedor As New Vendedor
        ModuloCodigo = "Vendedor"
        If sentFuncion.Entrar_OpciondeMenu(UsuCodigo, ModuloCodigo, EmpCodigo, NumSistemas) = 0 Then
            MsgBox("Acceso Denegado", MsgBoxStyle.Critical, "Control de Acceso")
            Exit Sub
        End If

        AbreForm(vendedor)

        If Not sentFuncion.Otorgarpermisos_sin_reporte(ModuloCodigo, NumSistemas, UsuCodigo, "MODULOS", "USUARIO", "SISTEMAS", "MODULOUSUARIO", vendedor.cmdAnterior, vendedor.cmdPrimero, vendedor.cmdSiguiente, vendedor.cmdUltimo, vendedor.cmdEliminar, vendedor.cmdBuscar, vendedor.cmdNuevo, vendedor.cmdModificar, EmpCodigo) Then MsgBox("Usuario no tiene Permiso", MsgBoxStyle.Information, "Error")


    End Sub

    ''' <summary>
    ''' Purchasing-officer screen, built on the same early-exit pattern with all eight buttons taken
    ''' from the form.
    ''' </summary>
    Private Sub ResponsableDeCompraToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles ResponsableDeCompraToolStripMenuItem.Click

        Dim comprador As New ResponsableCompra
        ModuloCodigo = "Responsable de Compra"
        If sentFuncion.Entrar_OpciondeMenu(UsuCodigo, ModuloCodigo, EmpCodigo, NumSistemas) = 0 Then
            MsgBox("Acceso Denegado", MsgBoxStyle.Critical, "Control de Acceso")
            Exit Sub
        End If

        AbreForm(comprador)

        If Not sentFuncion.Otorgarpermisos_sin_reporte(ModuloCodigo, NumSistemas, UsuCodigo, "MODULOS", "USUARIO", "SISTEMAS", "MODULOUSUARIO", comprador.cmdAnterior, comprador.cmdPrimero, comprador.cmdSiguiente, comprador.cmdUltimo, comprador.cmdEliminar, comprador.cmdBuscar, comprador.cmdNuevo, comprador.cmdModificar, EmpCodigo) Then MsgBox("Usuario no tiene Permiso", MsgBoxStyle.Information, "Error")

    End Sub

    ''' <summary>
    ''' Product screen. This is the one handler that checks access before constructing its form.
    ''' </summary>
    Private Sub ProductoToolStripMenuItem1_Click(sender As Object, e As EventArgs) Handles ProductoToolStripMenuItem1.Click

        ModuloCodigo = "Producto"
        If sentFuncion.Entrar_OpciondeMenu(UsuCodigo, ModuloCodigo, EmpCodigo, NumSistemas) = 0 Then
            MsgBox("Acceso Denegado", MsgBoxStyle.Critical, "Control de Acceso")
            Exit Sub
        End If

        ' Because construction comes after the check, a denied click builds no Producto instance
        ' at all.
        Dim tipoproducto As New Producto

        AbreForm(tipoproducto)

        If Not sentFuncion.Otorgarpermisos_sin_reporte(ModuloCodigo, NumSistemas, UsuCodigo, "MODULOS", "USUARIO", "SISTEMAS", "MODULOUSUARIO", tipoproducto.cmdAnterior, tipoproducto.cmdPrimero, tipoproducto.cmdSiguiente, tipoproducto.cmdUltimo, tipoproducto.cmdEliminar, tipoproducto.cmdBuscar, tipoproducto.cmdNuevo, tipoproducto.cmdModificar, EmpCodigo) Then MsgBox("Usuario no tiene Permiso", MsgBoxStyle.Information, "Error")
    End Sub

    ''' <summary>
    ''' Price-list type screen. It shares the module code 'Lista de Precios', so the user's rights
    ''' for that module apply here too.
    ''' </summary>
    Private Sub ListaDePreciosToolStripMenuItem1_Click(sender As Object, e As EventArgs) Handles ListaDePreciosToolStripMenuItem1.Click

        Dim tipolista As New TipoListaPrecio
        ModuloCodigo = "Lista de Precios"
        If sentFuncion.Entrar_OpciondeMenu(UsuCodigo, ModuloCodigo, EmpCodigo, NumSistemas) = 0 Then
            MsgBox("Acceso Denegado", MsgBoxStyle.Critical, "Control de Acceso")
            Exit Sub
        End If

        AbreForm(tipolista)

        If Not sentFuncion.Otorgarpermisos_sin_reporte(ModuloCodigo, NumSistemas, UsuCodigo, "MODULOS", "USUARIO", "SISTEMAS", "MODULOUSUARIO", tipolista.cmdAnterior, tipolista.cmdPrimero, tipolista.cmdSiguiente, tipolista.cmdUltimo, tipolista.cmdEliminar, tipolista.cmdBuscar, tipolista.cmdNuevo, tipolista.cmdModificar, EmpCodigo) Then MsgBox("Usuario no tiene Permiso", MsgBoxStyle.Information, "Error")


    End Sub

    ''' <summary>
    ''' Price maintenance screen, again under 'Lista de Precios'. Its permission call mixes the
    ''' form's own buttons with two local ones.
    ''' </summary>
    Private Sub MantenimientoDePreciosToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles MantenimientoDePreciosToolStripMenuItem.Click

        Dim tipolista As New MantenimientoPrecio
        ' Dim with two names and As New gives each name its own CustomButton instance. Neither
        ' button is placed on the form.
        Dim cmdAnular, cmdImprimir As New MetroFormCustomControls.CustomButton
        ModuloCodigo = "Lista de Precios"
        If sentFuncion.Entrar_OpciondeMenu(UsuCodigo, ModuloCodigo, EmpCodigo, NumSistemas) = 0 Then
            MsgBox("Acceso Denegado", MsgBoxStyle.Critical, "Control de Acceso")
            Exit Sub
        End If

        AbreForm(tipolista)

        ' The two local buttons take the cmdNuevo and cmdModificar positions of the permission
        ' call. tipolista.cmdbuscar binds to the form's search button whatever its letter case.
        If Not sentFuncion.Otorgarpermisos_sin_reporte(ModuloCodigo, NumSistemas, UsuCodigo, "MODULOS", "USUARIO", "SISTEMAS", "MODULOUSUARIO", tipolista.cmdAnterior, tipolista.cmdPrimero, tipolista.cmdSiguiente, tipolista.cmdUltimo, tipolista.cmdEliminar, tipolista.cmdbuscar, cmdAnular, cmdImprimir, EmpCodigo) Then MsgBox("Usuario no tiene Permiso", MsgBoxStyle.Information, "Error")

    End Sub
End Class
End Namespace

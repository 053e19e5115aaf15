' These menu click handlers on the main MDI form each open one screen for purchases, budgets,
' sales or commissions, behind a two-stage access check. Each non-empty handler runs the same
' steps in order. It builds the target form, writes a module name into the shared
' Principal.ModuloCodigo, and asks sentFuncion.Entrar_OpciondeMenu whether the current user,
' company and system may enter that module. A zero answer jumps to the salida label. Otherwise
' AbreForm opens the form, and Otorgarpermisos_reportes is then called with the same module name
' and the form's cmdMostrar control. Handlers that use the same module string get the same access
' decision.
Imports CrystalDecisions.CrystalReports.Engine
Imports MetroFramework.Forms
Imports Funcion


Namespace Stock
Partial Public Class MDIStock2
    Inherits MetroForm

    ''' <summary>
    ''' Opens the purchase summary range form under the module string "Resumen de Compras", which is
    ''' the key for both permission calls. Renaming the string changes which permissions apply to
    ''' this screen. Trace: if Entrar_OpciondeMenu returns 0, a Critical "Acceso Denegado" box
    ''' appears and nothing opens. Any other Long value, including a negative one, passes the check.
    ''' </summary>
    Private Sub ResumenPorFechaToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ResumenPorFechaToolStripMenuItem.Click
        Dim modulo As String
        ' The form is constructed before the access check, so its constructor runs even when the
        ' user is denied and the form is never shown.
        Dim menu As New RangoResumenCompraProvLab
        modulo = "Resumen de Compras"
        ' Principal.ModuloCodigo is shared state that the calls below read. It keeps this module
        ' name after a denial until another handler overwrites it.
        Principal.ModuloCodigo = modulo

        Dim OpcMenu As Long
        ' Arguments go in the order user, module, company, system. The report call below takes a
        ' different order (module, system, user, then table names, the control and the company),
        ' so each call must keep its own order when either is edited.
        OpcMenu = sentFuncion.Entrar_OpciondeMenu(Principal.UsuCodigo, Principal.ModuloCodigo, Principal.EmpCodigo, Principal.NumSistemas)
        If OpcMenu = 0 Then
            MsgBox("Acceso Denegado", MsgBoxStyle.Critical, "Control de Acceso")
            GoTo salida
        End If
        ' The form is opened before Otorgarpermisos_reportes because that call receives
        ' menu.cmdMostrar from the form that is already open. If the call returns False, only an
        ' Information message appears and the form stays open.
        Call AbreForm(menu)
        ' The four literal strings "MODULOS", "USUARIO", "SISTEMAS" and "MODULOUSUARIO" are the
        ' same in every handler in this file. Only the module string and the form change from one
        ' handler to the next.
        If sentFuncion.Otorgarpermisos_reportes(Principal.ModuloCodigo, Principal.NumSistemas, Principal.UsuCodigo, "MODULOS", "USUARIO", "SISTEMAS", "MODULOUSUARIO", menu.cmdMostrar, Principal.EmpCodigo) = False Then
            MsgBox("Usuario no tiene Permiso", MsgBoxStyle.Information, "Error")

        End If
' Both the normal path and the GoTo taken on denial end here. The denial path therefore skips
' AbreForm and the report permission check.
salida:
    End Sub

    ''' <summary>
    ''' Opens the listing of purchase payment methods under its own module string, "Listado de
    ''' Formas de Pago de Compras". It follows the same order: check access, open the form, then
    ''' check the report permission.
    ''' </summary>
    Private Sub FormasDePagoToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles FormasDePagoToolStripMenuItem.Click
        Dim modulo As String
        Dim menu As New ControlCargaComprasFormaPago
        modulo = "Listado de Formas de Pago de Compras"
        Principal.ModuloCodigo = modulo

        Dim OpcMenu As Long
        ' With a zero result the GoTo below leaves the ControlCargaComprasFormaPago instance
        ' unopened.
        OpcMenu = sentFuncion.Entrar_OpciondeMenu(Principal.UsuCodigo, Principal.ModuloCodigo, Principal.EmpCodigo, Principal.NumSistemas)
        If OpcMenu = 0 Then
            MsgBox("Acceso Denegado", MsgBoxStyle.Critical, "Control de Acceso")
            GoTo salida
        End If

        Call AbreForm(menu)
        If sentFuncion.Otorgarpermisos_reportes(Principal.ModuloCodigo, Principal.NumSistemas, Principal.UsuCodigo, "MODULOS", "USUARIO", "SISTEMAS", "MODULOUSUARIO", menu.cmdMostrar, Principal.EmpCodigo) = False Then
            MsgBox("Usuario no tiene Permiso", MsgBoxStyle.Information, "Error")
        End If
salida:
    End Sub

    ''' <summary>
    ''' Uses "Control de Carga de Compras", the same module string as
    ''' ControlDeCostosDeImportaciónToolStripMenuItem_Click. A user granted or denied one of these
    ''' two screens gets the same result for the other.
    ''' </summary>
    Private Sub GastosDeImportaciónToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles GastosDeImportaciónToolStripMenuItem.Click
        Dim modulo As String
        Dim menu As New ControlCargaComprasGastosImportacion
        modulo = "Control de Carga de Compras"
        Principal.ModuloCodigo = modulo
        'Evaluo Accesos del Usuario sobre este Menu

        Dim OpcMenu As Long
        ' The module passed here is the shared "Control de Carga de Compras", not a name specific
        ' to import expenses.
        OpcMenu = sentFuncion.Entrar_OpciondeMenu(Principal.UsuCodigo, Principal.ModuloCodigo, Principal.EmpCodigo, Principal.NumSistemas)
        If OpcMenu = 0 Then
            MsgBox("Acceso Denegado", MsgBoxStyle.Critical, "Control de Acceso")
            GoTo salida
        End If

        Call AbreForm(menu)
        If sentFuncion.Otorgarpermisos_reportes(Principal.ModuloCodigo, Principal.NumSistemas, Principal.UsuCodigo, "MODULOS", "USUARIO", "SISTEMAS", "MODULOUSUARIO", menu.cmdMostrar, Principal.EmpCodigo) = False Then
            MsgBox("Usuario no tiene Permiso", MsgBoxStyle.Information, "Error")
        End If
salida:
    End Sub

    ''' <summary>
    ''' Shares "Control de Carga de Compras" with the import expenses handler above. Giving this
    ''' cost-control screen its own access decision would need a distinct string here.
    ''' </summary>
    Private Sub ControlDeCostosDeImportaciónToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ControlDeCostosDeImportaciónToolStripMenuItem.Click
        Dim modulo As String
        Dim menu As New ControlCostoComprasImportacion
        modulo = "Control de Carga de Compras"
        Principal.ModuloCodigo = modulo

        Dim OpcMenu As Long
        OpcMenu = sentFuncion.Entrar_OpciondeMenu(Principal.UsuCodigo, Principal.ModuloCodigo, Principal.EmpCodigo, Principal.NumSistemas)
        If OpcMenu = 0 Then
            MsgBox("Acceso Denegado", MsgBoxStyle.Critical, "Control de Acceso")
            GoTo salida
        End If

        ' Reached only when OpcMenu is nonzero, after which ControlCostoComprasImportacion is
        ' opened.
        Call AbreForm(menu)
        If sentFuncion.Otorgarpermisos_reportes(Principal.ModuloCodigo, Principal.NumSistemas, Principal.UsuCodigo, "MODULOS", "USUARIO", "SISTEMAS", "MODULOUSUARIO", menu.cmdMostrar, Principal.EmpCodigo) = False Then
            MsgBox("Usuario no tiene Permiso", MsgBoxStyle.Information, "Error")
        End If
salida:
    End Sub

    ''' <summary>
    ''' Opens ControlCargaComprasSinCosto under "Control de Carga de Compras Diferenciado". No other
    ''' handler in this file uses that string, so this screen's access is decided separately from
    ''' the other purchase load screens.
    ''' </summary>
    Private Sub ControlDeCargaToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ControlDeCargaToolStripMenuItem.Click
        Dim modulo As String
        Dim menu As New ControlCargaComprasSinCosto
        modulo = "Control de Carga de Compras Diferenciado"
        Principal.ModuloCodigo = modulo

        '------------------------------------------------------------
        'Evaluo Accesos del Usuario sobre este Menu
        '------------------------------------------------------------
        Dim OpcMenu As Long
        OpcMenu = sentFuncion.Entrar_OpciondeMenu(Principal.UsuCodigo, Principal.ModuloCodigo, Principal.EmpCodigo, Principal.NumSistemas)
        If OpcMenu = 0 Then
            MsgBox("Acceso Denegado", MsgBoxStyle.Critical, "Control de Acceso")
            GoTo salida
        End If

        ' The report permission check below runs after this call, so a user who may enter the
        ' module but lacks report permission still gets the form opened.
        Call AbreForm(menu)
        If sentFuncion.Otorgarpermisos_reportes(Principal.ModuloCodigo, Principal.NumSistemas, Principal.UsuCodigo, "MODULOS", "USUARIO", "SISTEMAS", "MODULOUSUARIO", menu.cmdMostrar, Principal.EmpCodigo) = False Then
            MsgBox("Usuario no tiene Permiso", MsgBoxStyle.Information, "Error")

        End If
salida:
    End Sub

    ''' <summary>
    ''' Opens the budget load screen under "Control de Carga de Presupuestos", a module string that
    ''' no other handler in this file uses.
    ''' </summary>
    Private Sub CargaToolStripMenuItem5_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CargaToolStripMenuItem5.Click
        Dim modulo As String
        Dim menu As New ControlCargaPresupuesto
        modulo = "Control de Carga de Presupuestos"
        Principal.ModuloCodigo = modulo

        Dim OpcMenu As Long
        OpcMenu = sentFuncion.Entrar_OpciondeMenu(Principal.UsuCodigo, Principal.ModuloCodigo, Principal.EmpCodigo, Principal.NumSistemas)
        If OpcMenu = 0 Then
            MsgBox("Acceso Denegado", MsgBoxStyle.Critical, "Control de Acceso")
            GoTo salida
        End If

        ' AbreForm is called the same way here as for the purchase screens, so budget screens open
        ' in the same manner.
        Call AbreForm(menu)


        If sentFuncion.Otorgarpermisos_reportes(Principal.ModuloCodigo, Principal.NumSistemas, Principal.UsuCodigo, "MODULOS", "USUARIO", "SISTEMAS", "MODULOUSUARIO", menu.cmdMostrar, Principal.EmpCodigo) = False Then
            MsgBox("Usuario no tiene Permiso", MsgBoxStyle.Information, "Error")
        End If
salida:
    End Sub

    ''' <summary>
    ''' Opens the range form for product movement in budgets, keyed by "Movimiento de Productos en
    ''' Presupuesto". This is separate from the sales movement module further down.
    ''' </summary>
    Private Sub MovimientoToolStripMenuItem5_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MovimientoToolStripMenuItem5.Click
        Dim modulo As String
        Dim menu As New RangoMovimientoProductosPresupuestos
        modulo = "Movimiento de Productos en Presupuesto"
        Principal.ModuloCodigo = modulo

        Dim OpcMenu As Long
        OpcMenu = sentFuncion.Entrar_OpciondeMenu(Principal.UsuCodigo, Principal.ModuloCodigo, Principal.EmpCodigo, Principal.NumSistemas)
        If OpcMenu = 0 Then
            MsgBox("Acceso Denegado", MsgBoxStyle.Critical, "Control de Acceso")
            GoTo salida
        End If

        ' The form opens only after a nonzero access result, and the report check then uses the
        ' same module name.
        Call AbreForm(menu)

        If sentFuncion.Otorgarpermisos_reportes(Principal.ModuloCodigo, Principal.NumSistemas, Principal.UsuCodigo, "MODULOS", "USUARIO", "SISTEMAS", "MODULOUSUARIO", menu.cmdMostrar, Principal.EmpCodigo) = False Then
            MsgBox("Usuario no tiene Permiso", MsgBoxStyle.Information, "Error")
        End If
salida:
    End Sub
    ''' <summary>
    ''' Opens the range form for cancelled budgets under "Presupuestos Anulados", a module string
    ''' that no other handler in this file uses.
    ''' </summary>
    Private Sub AnuladosToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles AnuladosToolStripMenuItem.Click
        Dim modulo As String
        Dim menu As New RangoPresupuestosAnulados
        modulo = "Presupuestos Anulados"
        Principal.ModuloCodigo = modulo

        Dim OpcMenu As Long
        OpcMenu = sentFuncion.Entrar_OpciondeMenu(Principal.UsuCodigo, Principal.ModuloCodigo, Principal.EmpCodigo, Principal.NumSistemas)
        If OpcMenu = 0 Then
            MsgBox("Acceso Denegado", MsgBoxStyle.Critical, "Control de Acceso")
            GoTo salida
        End If

        Call AbreForm(menu)

        ' A False result shows "Usuario no tiene Permiso" but does not close the form opened just
        ' above.
        If sentFuncion.Otorgarpermisos_reportes(Principal.ModuloCodigo, Principal.NumSistemas, Principal.UsuCodigo, "MODULOS", "USUARIO", "SISTEMAS", "MODULOUSUARIO", menu.cmdMostrar, Principal.EmpCodigo) = False Then
            MsgBox("Usuario no tiene Permiso", MsgBoxStyle.Information, "Error")
        End If
salida:
    End Sub

    ''' <summary>
    ''' The body is empty, so a click on this item sets no module, runs no access check and opens no
    ''' form from this handler.
    ''' </summary>
    Private Sub VentasToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles VentasToolStripMenuItem.Click

    End Sub

    ''' <summary>
    ''' This is the first of three handlers keyed by "Control de Carga de Ventas", together with the
    ''' ordered and price-difference variants below. One access decision covers all three sales load
    ''' screens.
    ''' </summary>
    Private Sub CargaToolStripMenuItem6_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CargaToolStripMenuItem6.Click
        Dim modulo As String
        Dim menu As New ControlCargaVenta
        modulo = "Control de Carga de Ventas"
        Principal.ModuloCodigo = modulo

        Dim OpcMenu As Long
        OpcMenu = sentFuncion.Entrar_OpciondeMenu(Principal.UsuCodigo, Principal.ModuloCodigo, Principal.EmpCodigo, Principal.NumSistemas)
        If OpcMenu = 0 Then
            MsgBox("Acceso Denegado", MsgBoxStyle.Critical, "Control de Acceso")
            GoTo salida
        End If

        ' Opens ControlCargaVenta. The report check that follows is again keyed by "Control de
        ' Carga de Ventas".
        Call AbreForm(menu)

        If sentFuncion.Otorgarpermisos_reportes(Principal.ModuloCodigo, Principal.NumSistemas, Principal.UsuCodigo, "MODULOS", "USUARIO", "SISTEMAS", "MODULOUSUARIO", menu.cmdMostrar, Principal.EmpCodigo) = False Then
            MsgBox("Usuario no tiene Permiso", MsgBoxStyle.Information, "Error")
        End If
salida:
    End Sub

    ''' <summary>
    ''' Opens the ordered variant of the sales load screen. Because the module string matches
    ''' CargaToolStripMenuItem6_Click, a user who can open one of these screens passes the same
    ''' access check for this one.
    ''' </summary>
    Private Sub CargaConCriteriosDeOrdenaciónToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CargaConCriteriosDeOrdenaciónToolStripMenuItem.Click
        Dim modulo As String
        ' A different form class from CargaToolStripMenuItem6_Click but the same module key, so
        ' only the form opened tells the two menu items apart.
        Dim menu As New ControlCargaVentaOrdenada
        modulo = "Control de Carga de Ventas"
        Principal.ModuloCodigo = modulo

        Dim OpcMenu As Long
        OpcMenu = sentFuncion.Entrar_OpciondeMenu(Principal.UsuCodigo, Principal.ModuloCodigo, Principal.EmpCodigo, Principal.NumSistemas)
        If OpcMenu = 0 Then
            MsgBox("Acceso Denegado", MsgBoxStyle.Critical, "Control de Acceso")
            GoTo salida
        End If

        Call AbreForm(menu)

        If sentFuncion.Otorgarpermisos_reportes(Principal.ModuloCodigo, Principal.NumSistemas, Principal.UsuCodigo, "MODULOS", "USUARIO", "SISTEMAS", "MODULOUSUARIO", menu.cmdMostrar, Principal.EmpCodigo) = False Then
            MsgBox("Usuario no tiene Permiso", MsgBoxStyle.Information, "Error")
        End If
salida:
    End Sub

    ''' <summary>
    ''' Opens the price-difference variant of the sales load screen, which is the third screen under
    ''' "Control de Carga de Ventas".
    ''' </summary>
    Private Sub CargaPorDiferenciaDePrecioDeVentaToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CargaPorDiferenciaDePrecioDeVentaToolStripMenuItem.Click
        Dim modulo As String
        Dim menu As New ControlCargaVentapordiferenciaPRECIO
        modulo = "Control de Carga de Ventas"
        Principal.ModuloCodigo = modulo

        Dim OpcMenu As Long
        OpcMenu = sentFuncion.Entrar_OpciondeMenu(Principal.UsuCodigo, Principal.ModuloCodigo, Principal.EmpCodigo, Principal.NumSistemas)
        If OpcMenu = 0 Then
            MsgBox("Acceso Denegado", MsgBoxStyle.Critical, "Control de Acceso")
            GoTo salida
        End If

        ' Opens ControlCargaVentapordiferenciaPRECIO, whose cmdMostrar is then handed to the
        ' report permission call.
        Call AbreForm(menu)

        If sentFuncion.Otorgarpermisos_reportes(Principal.ModuloCodigo, Principal.NumSistemas, Principal.UsuCodigo, "MODULOS", "USUARIO", "SISTEMAS", "MODULOUSUARIO", menu.cmdMostrar, Principal.EmpCodigo) = False Then
            MsgBox("Usuario no tiene Permiso", MsgBoxStyle.Information, "Error")
        End If
salida:
    End Sub
    ''' <summary>
    ''' "Movimiento de Productos en Venta" is also used by both sales-by-seller handlers further
    ''' down, so these three screens share one access decision.
    ''' </summary>
    Private Sub MovimientoToolStripMenuItem6_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MovimientoToolStripMenuItem6.Click
        Dim modulo As String
        Dim menu As New MovimientoVentaProducto
        modulo = "Movimiento de Productos en Venta"
        Principal.ModuloCodigo = modulo

        '------------------------------------------------------------
        'Evaluo Accesos del Usuario sobre este Menu
        '------------------------------------------------------------
        Dim OpcMenu As Long
        OpcMenu = sentFuncion.Entrar_OpciondeMenu(Principal.UsuCodigo, Principal.ModuloCodigo, Principal.EmpCodigo, Principal.NumSistemas)
        If OpcMenu = 0 Then
            MsgBox("Acceso Denegado", MsgBoxStyle.Critical, "Control de Acceso")
            GoTo salida
        End If

        ' Opens MovimientoVentaProducto. The report check then runs against the shared sales
        ' movement module.
        Call AbreForm(menu)
        If sentFuncion.Otorgarpermisos_reportes(Principal.ModuloCodigo, Principal.NumSistemas, Principal.UsuCodigo, "MODULOS", "USUARIO", "SISTEMAS", "MODULOUSUARIO", menu.cmdMostrar, Principal.EmpCodigo) = False Then
            MsgBox("Usuario no tiene Permiso", MsgBoxStyle.Information, "Error")
        End If
salida:
    End Sub


    ''' <summary>
    ''' Opens the newer sales VAT summary range form under "Resumen de Ventas", the same module
    ''' string as ResumenDeIvaToolStripMenuItem_Click.
    ''' </summary>
    Private Sub ResumenToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ResumenToolStripMenuItem.Click
        Dim modulo As String
        Dim menu As New RangoResumenIVAVentaNvo
        modulo = "Resumen de Ventas"
        Principal.ModuloCodigo = modulo

        Dim OpcMenu As Long
        OpcMenu = sentFuncion.Entrar_OpciondeMenu(Principal.UsuCodigo, Principal.ModuloCodigo, Principal.EmpCodigo, Principal.NumSistemas)
        If OpcMenu = 0 Then
            MsgBox("Acceso Denegado", MsgBoxStyle.Critical, "Control de Acceso")
            GoTo salida
        End If

        Call AbreForm(menu)

        ' When the call returns False, the "Usuario no tiene Permiso" message appears after
        ' RangoResumenIVAVentaNvo has already been opened.
        If sentFuncion.Otorgarpermisos_reportes(Principal.ModuloCodigo, Principal.NumSistemas, Principal.UsuCodigo, "MODULOS", "USUARIO", "SISTEMAS", "MODULOUSUARIO", menu.cmdMostrar, Principal.EmpCodigo) = False Then

            MsgBox("Usuario no tiene Permiso", MsgBoxStyle.Information, "Error")

        End If
salida:
    End Sub

    ''' <summary>
    ''' Opens RangoResumenIVA under "Resumen de Ventas". Access to this screen and to
    ''' RangoResumenIVAVentaNvo is therefore granted or refused together.
    ''' </summary>
    Private Sub ResumenDeIvaToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ResumenDeIvaToolStripMenuItem.Click
        Dim modulo As String
        Dim menu As New RangoResumenIVA
        modulo = "Resumen de Ventas"
        Principal.ModuloCodigo = modulo

        Dim OpcMenu As Long
        OpcMenu = sentFuncion.Entrar_OpciondeMenu(Principal.UsuCodigo, Principal.ModuloCodigo, Principal.EmpCodigo, Principal.NumSistemas)
        If OpcMenu = 0 Then
            MsgBox("Acceso Denegado", MsgBoxStyle.Critical, "Control de Acceso")
            GoTo salida
        End If

        ' Reached only when Entrar_OpciondeMenu returned a nonzero value for "Resumen de Ventas".
        Call AbreForm(menu)

        If sentFuncion.Otorgarpermisos_reportes(Principal.ModuloCodigo, Principal.NumSistemas, Principal.UsuCodigo, "MODULOS", "USUARIO", "SISTEMAS", "MODULOUSUARIO", menu.cmdMostrar, Principal.EmpCodigo) = False Then
            MsgBox("Usuario no tiene Permiso", MsgBoxStyle.Information, "Error")
        End If
salida:
    End Sub


    ''' <summary>
    ''' Opens the issued invoices report with net profit. It shares "Facturas Emitidas" with
    ''' FacturasEmitidasToolStripMenuItem_Click, which opens RangoFacturasEmitidasSimple.
    ''' </summary>
    Private Sub FacturasEmitidasConUtilidadNetaToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles FacturasEmitidasConUtilidadNetaToolStripMenuItem.Click
        Dim modulo As String
        Dim menu As New RangoFacturasEmitidas
        modulo = "Facturas Emitidas"
        Principal.ModuloCodigo = modulo

        Dim OpcMenu As Long
        OpcMenu = sentFuncion.Entrar_OpciondeMenu(Principal.UsuCodigo, Principal.ModuloCodigo, Principal.EmpCodigo, Principal.NumSistemas)
        If OpcMenu = 0 Then
            MsgBox("Acceso Denegado", MsgBoxStyle.Critical, "Control de Acceso")
            GoTo salida
        End If
        ' Opens RangoFacturasEmitidas, and then its cmdMostrar goes to the report permission call.
        Call AbreForm(menu)

        If sentFuncion.Otorgarpermisos_reportes(Principal.ModuloCodigo, Principal.NumSistemas, Principal.UsuCodigo, "MODULOS", "USUARIO", "SISTEMAS", "MODULOUSUARIO", menu.cmdMostrar, Principal.EmpCodigo) = False Then
            MsgBox("Usuario no tiene Permiso", MsgBoxStyle.Information, "Error")
        End If
salida:
    End Sub

    ''' <summary>
    ''' Opens RangoVentasXVendedor, which has no module string of its own. It reuses "Movimiento de
    ''' Productos en Venta", so its access follows the sales movement module.
    ''' </summary>
    Private Sub VentasPorVendedorToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles VentasPorVendedorToolStripMenuItem.Click
        Dim modulo As String
        Dim menu As New RangoVentasXVendedor
        modulo = "Movimiento de Productos en Venta"
        Principal.ModuloCodigo = modulo

        '------------------------------------------------------------
        'Evaluo Accesos del Usuario sobre este Menu
        '------------------------------------------------------------
        Dim OpcMenu As Long
        OpcMenu = sentFuncion.Entrar_OpciondeMenu(Principal.UsuCodigo, Principal.ModuloCodigo, Principal.EmpCodigo, Principal.NumSistemas)
        If OpcMenu = 0 Then
            MsgBox("Acceso Denegado", MsgBoxStyle.Critical, "Control de Acceso")
            GoTo salida
        End If

        ' Opens the sales-by-seller form. The report permission check that follows is also keyed
        ' by "Movimiento de Productos en Venta".
        Call AbreForm(menu)

        If sentFuncion.Otorgarpermisos_reportes(Principal.ModuloCodigo, Principal.NumSistemas, Principal.UsuCodigo, "MODULOS", "USUARIO", "SISTEMAS", "MODULOUSUARIO", menu.cmdMostrar, Principal.EmpCodigo) = False Then
            MsgBox("Usuario no tiene Permiso", MsgBoxStyle.Information, "Error")
        End If
salida:
    End Sub


    ''' <summary>
    ''' Opens the simple issued invoices form under "Facturas Emitidas". Its access decision is the
    ''' same as for the net profit variant above.
    ''' </summary>
    Private Sub FacturasEmitidasToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles FacturasEmitidasToolStripMenuItem.Click
        Dim modulo As String
        Dim menu As New RangoFacturasEmitidasSimple
        modulo = "Facturas Emitidas"
        Principal.ModuloCodigo = modulo

        Dim OpcMenu As Long
        OpcMenu = sentFuncion.Entrar_OpciondeMenu(Principal.UsuCodigo, Principal.ModuloCodigo, Principal.EmpCodigo, Principal.NumSistemas)
        If OpcMenu = 0 Then
            MsgBox("Acceso Denegado", MsgBoxStyle.Critical, "Control de Acceso")
            GoTo salida
        End If
        ' Opens RangoFacturasEmitidasSimple only when the access result is nonzero.
        Call AbreForm(menu)


        If sentFuncion.Otorgarpermisos_reportes(Principal.ModuloCodigo, Principal.NumSistemas, Principal.UsuCodigo, "MODULOS", "USUARIO", "SISTEMAS", "MODULOUSUARIO", menu.cmdMostrar, Principal.EmpCodigo) = False Then
            MsgBox("Usuario no tiene Permiso", MsgBoxStyle.Information, "Error")
        End If
salida:
    End Sub

    ''' <summary>
    ''' Opens the audit form for cancelled sales under "Facturas Anuladas", a module string that no
    ''' other handler in this file uses.
    ''' </summary>
    Private Sub FacturasAnuladasToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles FacturasAnuladasToolStripMenuItem.Click
        Dim modulo As String
        Dim menu As New InfVentasAnuladasAuditoria
        modulo = "Facturas Anuladas"
        Principal.ModuloCodigo = modulo

        Dim OpcMenu As Long
        OpcMenu = sentFuncion.Entrar_OpciondeMenu(Principal.UsuCodigo, Principal.ModuloCodigo, Principal.EmpCodigo, Principal.NumSistemas)
        If OpcMenu = 0 Then
            MsgBox("Acceso Denegado", MsgBoxStyle.Critical, "Control de Acceso")
            GoTo salida
        End If
        ' Opens InfVentasAnuladasAuditoria. Its cmdMostrar is then passed to
        ' Otorgarpermisos_reportes.
        Call AbreForm(menu)

        If sentFuncion.Otorgarpermisos_reportes(Principal.ModuloCodigo, Principal.NumSistemas, Principal.UsuCodigo, "MODULOS", "USUARIO", "SISTEMAS", "MODULOUSUARIO", menu.cmdMostrar, Principal.EmpCodigo) = False Then
            MsgBox("Usuario no tiene Permiso", MsgBoxStyle.Information, "Error")
        End If
salida:
    End Sub

    ''' <summary>
    ''' Opens the product commission summary under "Listado de Comisiones". This string is shared
    ''' with the commission settlement handler that follows.
    ''' </summary>
    Private Sub ComisionesPorProductosToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComisionesPorProductosToolStripMenuItem.Click
        Dim modulo As String
        Dim menu As New RangoComisionPorProductoResumen
        modulo = "Listado de Comisiones"
        Principal.ModuloCodigo = modulo

        Dim OpcMenu As Long
        OpcMenu = sentFuncion.Entrar_OpciondeMenu(Principal.UsuCodigo, Principal.ModuloCodigo, Principal.EmpCodigo, Principal.NumSistemas)
        If OpcMenu = 0 Then
            MsgBox("Acceso Denegado", MsgBoxStyle.Critical, "Control de Acceso")
            GoTo salida
        End If

        ' Opens RangoComisionPorProductoResumen after a nonzero access result.
        Call AbreForm(menu)

        If sentFuncion.Otorgarpermisos_reportes(Principal.ModuloCodigo, Principal.NumSistemas, Principal.UsuCodigo, "MODULOS", "USUARIO", "SISTEMAS", "MODULOUSUARIO", menu.cmdMostrar, Principal.EmpCodigo) = False Then
            MsgBox("Usuario no tiene Permiso", MsgBoxStyle.Information, "Error")
        End If
salida:
    End Sub

    ''' <summary>
    ''' Opens the seller commission settlement form. It uses the same "Listado de Comisiones" string
    ''' as the product commission summary, so both screens share one access decision.
    ''' </summary>
    Private Sub LiquidaciónDeComisionesToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles LiquidaciónDeComisionesToolStripMenuItem.Click
        Dim modulo As String
        Dim menu As New RangoComisionVendedor
        modulo = "Listado de Comisiones"
        Principal.ModuloCodigo = modulo

        Dim OpcMenu As Long
        OpcMenu = sentFuncion.Entrar_OpciondeMenu(Principal.UsuCodigo, Principal.ModuloCodigo, Principal.EmpCodigo, Principal.NumSistemas)
        If OpcMenu = 0 Then
            MsgBox("Acceso Denegado", MsgBoxStyle.Critical, "Control de Acceso")
            GoTo salida
        End If

        ' Opens RangoComisionVendedor, and the report check then runs under "Listado de
        ' Comisiones".
        Call AbreForm(menu)

        If sentFuncion.Otorgarpermisos_reportes(Principal.ModuloCodigo, Principal.NumSistemas, Principal.UsuCodigo, "MODULOS", "USUARIO", "SISTEMAS", "MODULOUSUARIO", menu.cmdMostrar, Principal.EmpCodigo) = False Then
            MsgBox("Usuario no tiene Permiso", MsgBoxStyle.Information, "Error")
        End If
salida:
    End Sub

    ''' <summary>
    ''' Opens sales by seller, product and price list. It is the third handler keyed by "Movimiento
    ''' de Productos en Venta", so denying that module hides this screen as well.
    ''' </summary>
    Private Sub VentasPorVendedorListaDePrecioToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles VentasPorVendedorListaDePrecioToolStripMenuItem.Click
        Dim modulo As String
        Dim menu As New RangoVentasPorVendedorProductoLista
        modulo = "Movimiento de Productos en Venta"
        Principal.ModuloCodigo = modulo

        Dim OpcMenu As Long
        OpcMenu = sentFuncion.Entrar_OpciondeMenu(Principal.UsuCodigo, Principal.ModuloCodigo, Principal.EmpCodigo, Principal.NumSistemas)
        If OpcMenu = 0 Then
            MsgBox("Acceso Denegado", MsgBoxStyle.Critical, "Control de Acceso")
            GoTo salida
        End If

        ' Opens RangoVentasPorVendedorProductoLista. Its cmdMostrar is then handed to the report
        ' permission call, the last check in this file.
        Call AbreForm(menu)

        If sentFuncion.Otorgarpermisos_reportes(Principal.ModuloCodigo, Principal.NumSistemas, Principal.UsuCodigo, "MODULOS", "USUARIO", "SISTEMAS", "MODULOUSUARIO", menu.cmdMostrar, Principal.EmpCodigo) = False Then
            MsgBox("Usuario no tiene Permiso", MsgBoxStyle.Information, "Error")
        End If
salida:
    End Sub
End Class
End Namespace

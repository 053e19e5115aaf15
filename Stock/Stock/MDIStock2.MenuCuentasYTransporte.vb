' Handles the menu items for sales conditions, bank accounts, discounts, expenses, currencies,
' routes and transport on the main MDI form. Every handler follows the same path. It builds the
' target form and writes a module name into the shared Principal.ModuloCodigo. It asks
' sentFuncion.Entrar_OpciondeMenu whether the current user, company and system may enter that
' module, and only then shows the form through AbreForm. Once the form is open, it hands the
' form's buttons to a second sentFuncion call along with the same module, system, user and company
' values.
Imports BD
Imports Funcion.Funcion
Imports Funcion.Fecha
Imports System.Drawing.Printing
Imports System.Drawing
Imports CrystalDecisions.CrystalReports.Engine
Imports CrystalDecisions.Shared
Imports System.Data.SqlClient

Namespace Stock
Partial Public Class MDIStock2
    Inherits MetroFramework.Forms.MetroForm


#Region "Tablas"



    ''' <summary>
    ''' The form object is built before the access check, so it exists even when access is denied,
    ''' but it is shown only in the Else branch.
    ''' </summary>
    Private Sub CondiciónDeVentaToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles CondiciónDeVentaToolStripMenuItem.Click
        Dim frm As New CondicionCompra
        ' These two buttons are created here and are never added to any form. They fill the new
        ' and modify slots of the permission call, so whatever that call does to them changes no
        ' control the user can see.
        Dim cmdNuevo, cmdModificar As New MetroFormCustomControls.CustomButton
        ' Principal.ModuloCodigo is shared state that both sentFuncion calls below read, so it
        ' must be assigned before them. Changing this string changes which module the access check
        ' is asked about.
        Principal.ModuloCodigo = "Condición de Venta"
        ' A result of 0 refuses entry to the module, and any other value lets the form open.
        ' MsgBox style 16 shows the critical icon.
        If sentFuncion.Entrar_OpciondeMenu(Principal.UsuCodigo, Principal.ModuloCodigo, Principal.EmpCodigo, Principal.NumSistemas) = 0 Then
            MsgBox("Acceso Denegado", 16, "Control de Acceso")
        Else
            ' The form is opened before the permission call, so that call receives buttons that
            ' belong to a form already on screen.
            AbreForm(frm)

            ' The four-table-style string arguments are passed unchanged in every handler of this
            ' region; only the module name and the buttons vary.
            If sentFuncion.Otorgarpermisos_sin_reporte(Principal.ModuloCodigo, Principal.NumSistemas, Principal.UsuCodigo, "MODULOS", "USUARIO", "SISTEMAS", "MODULOUSUARIO", frm.cmdAnterior, frm.cmdPrimero, frm.cmdSiguiente, frm.cmdUltimo, frm.cmdEliminar, frm.cmdBuscar, cmdNuevo, cmdModificar, Principal.EmpCodigo) = False Then
                ' A False result only shows this notice, with style 64 for the information icon.
                ' Nothing here closes the form that was already opened.
                MsgBox("Usuario no tiene Permiso", 64, "Error")
            End If

        End If
    End Sub

    ''' <summary>
    ''' Uses the same sequence as the sales-condition handler, again filling the new and modify
    ''' slots with buttons created locally instead of buttons from ClientesCtaBancaria.
    ''' </summary>
    Private Sub DatosCtaBancariaClientesToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles DatosCtaBancariaClientesToolStripMenuItem.Click
        Dim frm As New ClientesCtaBancaria
        Dim cmdNuevo, cmdModificar As New MetroFormCustomControls.CustomButton
        Principal.ModuloCodigo = "Cliente Ctas. Bancarias"
        If sentFuncion.Entrar_OpciondeMenu(Principal.UsuCodigo, Principal.ModuloCodigo, Principal.EmpCodigo, Principal.NumSistemas) = 0 Then
            MsgBox("Acceso Denegado", 16, "Control de Acceso")
        Else
            AbreForm(frm)

            If sentFuncion.Otorgarpermisos_sin_reporte(Principal.ModuloCodigo, Principal.NumSistemas, Principal.UsuCodigo, "MODULOS", "USUARIO", "SISTEMAS", "MODULOUSUARIO", frm.cmdAnterior, frm.cmdPrimero, frm.cmdSiguiente, frm.cmdUltimo, frm.cmdEliminar, frm.cmdBuscar, cmdNuevo, cmdModificar, Principal.EmpCodigo) = False Then
                MsgBox("Usuario no tiene Permiso", 64, "Error")
            End If

        End If
    End Sub


    ''' <summary>
    ''' Unlike the two handlers above, this form supplies its own cmdNuevo and cmdModificar, so no
    ''' local buttons are created.
    ''' </summary>
    Private Sub DescuentoProductoPorClienteToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles DescuentoProductoPorClienteToolStripMenuItem.Click
        Dim frm As New DescuentoClienteProducto
        Principal.ModuloCodigo = "Descuento Cliente Producto"
        If sentFuncion.Entrar_OpciondeMenu(Principal.UsuCodigo, Principal.ModuloCodigo, Principal.EmpCodigo, Principal.NumSistemas) = 0 Then
            MsgBox("Acceso Denegado", 16, "Control de Acceso")
        Else
            AbreForm(frm)

            ' All eight form buttons are passed: four navigation buttons, then delete, search, new
            ' and modify, in the same order as the other handlers.
            If sentFuncion.Otorgarpermisos_sin_reporte(Principal.ModuloCodigo, Principal.NumSistemas, Principal.UsuCodigo, "MODULOS", "USUARIO", "SISTEMAS", "MODULOUSUARIO", frm.cmdAnterior, frm.cmdPrimero, frm.cmdSiguiente, frm.cmdUltimo, frm.cmdEliminar, frm.cmdBuscar, frm.cmdNuevo, frm.cmdModificar, Principal.EmpCodigo) = False Then
                MsgBox("Usuario no tiene Permiso", 64, "Error")
            End If

        End If
    End Sub

    ''' <summary>
    ''' The access check runs under the module name "Producto", not under a name of its own. The
    ''' user's rights on that module decide whether this form opens.
    ''' </summary>
    Private Sub CuentaProductoSucursalToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles CuentaProductoSucursalToolStripMenuItem.Click
        Dim frm As New CuentaProductoSucursal
        ' These local buttons take the new and modify slots, as in the first two handlers.
        Dim cmdNuevo, cmdMod As New MetroFormCustomControls.CustomButton
        Principal.ModuloCodigo = "Producto"
        If sentFuncion.Entrar_OpciondeMenu(Principal.UsuCodigo, Principal.ModuloCodigo, Principal.EmpCodigo, Principal.NumSistemas) = 0 Then
            MsgBox("Acceso Denegado", 16, "Control de Acceso")
        Else
            AbreForm(frm)

            ' The search button is written cmdbuscar here. Visual Basic names are
            ' case-insensitive, so this resolves the same way cmdBuscar does in other handlers.
            If sentFuncion.Otorgarpermisos_sin_reporte(Principal.ModuloCodigo, Principal.NumSistemas, Principal.UsuCodigo, "MODULOS", "USUARIO", "SISTEMAS", "MODULOUSUARIO", frm.cmdAnterior, frm.cmdPrimero, frm.cmdSiguiente, frm.cmdUltimo, frm.cmdEliminar, frm.cmdbuscar, cmdNuevo, cmdMod, Principal.EmpCodigo) = False Then
                MsgBox("Usuario no tiene Permiso", 64, "Error")
            End If

        End If
    End Sub


    ''' <summary>
    ''' Follows the eight-button pattern of the discount handler, under the module name "Gasto de
    ''' Compra".
    ''' </summary>
    Private Sub GastoDeCompraToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles GastoDeCompraToolStripMenuItem.Click
        Dim frm As New GastosCompras
        Principal.ModuloCodigo = "Gasto de Compra"
        If sentFuncion.Entrar_OpciondeMenu(Principal.UsuCodigo, Principal.ModuloCodigo, Principal.EmpCodigo, Principal.NumSistemas) = 0 Then
            MsgBox("Acceso Denegado", 16, "Control de Acceso")
        Else
            AbreForm(frm)


            If sentFuncion.Otorgarpermisos_sin_reporte(Principal.ModuloCodigo, Principal.NumSistemas, Principal.UsuCodigo, "MODULOS", "USUARIO", "SISTEMAS", "MODULOUSUARIO", frm.cmdAnterior, frm.cmdPrimero, frm.cmdSiguiente, frm.cmdUltimo, frm.cmdEliminar, frm.cmdBuscar, frm.cmdNuevo, frm.cmdModificar, Principal.EmpCodigo) = False Then
                MsgBox("Usuario no tiene Permiso", 64, "Error")
            End If

        End If
    End Sub

    ''' <summary>
    ''' The TipoGasto form is opened and checked under the module name "Gasto Contable", so neither
    ''' the form name nor the menu name decides access.
    ''' </summary>
    Private Sub GastoContableToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles GastoContableToolStripMenuItem.Click
        Dim frm As New TipoGasto
        Principal.ModuloCodigo = "Gasto Contable"
        If sentFuncion.Entrar_OpciondeMenu(Principal.UsuCodigo, Principal.ModuloCodigo, Principal.EmpCodigo, Principal.NumSistemas) = 0 Then
            MsgBox("Acceso Denegado", 16, "Control de Acceso")
        Else
            AbreForm(frm)


            ' cmdbuscar differs from cmdBuscar only in case, which Visual Basic ignores.
            If sentFuncion.Otorgarpermisos_sin_reporte(Principal.ModuloCodigo, Principal.NumSistemas, Principal.UsuCodigo, "MODULOS", "USUARIO", "SISTEMAS", "MODULOUSUARIO", frm.cmdAnterior, frm.cmdPrimero, frm.cmdSiguiente, frm.cmdUltimo, frm.cmdEliminar, frm.cmdbuscar, frm.cmdNuevo, frm.cmdModificar, Principal.EmpCodigo) = False Then
                MsgBox("Usuario no tiene Permiso", 64, "Error")
            End If

        End If
    End Sub

    ''' <summary>
    ''' The Monedas form goes through the plain eight-button permission call under the module name
    ''' "Moneda".
    ''' </summary>
    Private Sub MonedaToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles MonedaToolStripMenuItem.Click
        Dim frm As New Monedas
        Principal.ModuloCodigo = "Moneda"
        If sentFuncion.Entrar_OpciondeMenu(Principal.UsuCodigo, Principal.ModuloCodigo, Principal.EmpCodigo, Principal.NumSistemas) = 0 Then
            MsgBox("Acceso Denegado", 16, "Control de Acceso")
        Else
            AbreForm(frm)


            If sentFuncion.Otorgarpermisos_sin_reporte(Principal.ModuloCodigo, Principal.NumSistemas, Principal.UsuCodigo, "MODULOS", "USUARIO", "SISTEMAS", "MODULOUSUARIO", frm.cmdAnterior, frm.cmdPrimero, frm.cmdSiguiente, frm.cmdUltimo, frm.cmdEliminar, frm.cmdBuscar, frm.cmdNuevo, frm.cmdModificar, Principal.EmpCodigo) = False Then
                MsgBox("Usuario no tiene Permiso", 64, "Error")
            End If

        End If
    End Sub

    ''' <summary>
    ''' Currency quotations follow the same access check but use a different permission call
    ''' afterwards.
    ''' </summary>
    Private Sub CotizaciónDeMonedasToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles CotizaciónDeMonedasToolStripMenuItem.Click
        Dim frm As New Cotizacion
        Principal.ModuloCodigo = "Cotización de Monedas"
        If sentFuncion.Entrar_OpciondeMenu(Principal.UsuCodigo, Principal.ModuloCodigo, Principal.EmpCodigo, Principal.NumSistemas) = 0 Then
            MsgBox("Acceso Denegado", 16, "Control de Acceso")
        Else
            AbreForm(frm)


            ' Only cmdGrabar and cmdEliminar are passed, in the second and third control slots.
            ' The other six slots receive Nothing, so this form gets no navigation, search, new or
            ' modify buttons in that call.
            If sentFuncion.Otorgarpermisos_sin_AlgunControl(Principal.ModuloCodigo, Principal.NumSistemas, Principal.UsuCodigo, "MODULOS", "USUARIO", "SISTEMAS", "MODULOUSUARIO", Nothing, frm.cmdGrabar, frm.cmdEliminar, Nothing, Nothing, Nothing, Nothing, Nothing, Principal.EmpCodigo) = False Then
                MsgBox("Usuario no tiene Permiso", 64, "Error")
            End If

        End If
    End Sub

    ''' <summary>
    ''' The frmRutas form uses the full eight-button permission call under the module name "Rutas".
    ''' </summary>
    Private Sub RutasToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles RutasToolStripMenuItem.Click
        Dim frm As New frmRutas
        Principal.ModuloCodigo = "Rutas"
        If sentFuncion.Entrar_OpciondeMenu(Principal.UsuCodigo, Principal.ModuloCodigo, Principal.EmpCodigo, Principal.NumSistemas) = 0 Then
            MsgBox("Acceso Denegado", 16, "Control de Acceso")
        Else
            AbreForm(frm)


            If sentFuncion.Otorgarpermisos_sin_reporte(Principal.ModuloCodigo, Principal.NumSistemas, Principal.UsuCodigo, "MODULOS", "USUARIO", "SISTEMAS", "MODULOUSUARIO", frm.cmdAnterior, frm.cmdPrimero, frm.cmdSiguiente, frm.cmdUltimo, frm.cmdEliminar, frm.cmdBuscar, frm.cmdNuevo, frm.cmdModificar, Principal.EmpCodigo) = False Then
                MsgBox("Usuario no tiene Permiso", 64, "Error")
            End If

        End If
    End Sub

    ''' <summary>
    ''' The formChoferes form is opened and checked under the module name "Repartidor", which
    ''' matches the menu item, not the form name.
    ''' </summary>
    Private Sub RepartidoresToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles RepartidoresToolStripMenuItem.Click
        Dim frm As New formChoferes
        Principal.ModuloCodigo = "Repartidor"
        If sentFuncion.Entrar_OpciondeMenu(Principal.UsuCodigo, Principal.ModuloCodigo, Principal.EmpCodigo, Principal.NumSistemas) = 0 Then
            MsgBox("Acceso Denegado", 16, "Control de Acceso")
        Else
            AbreForm(frm)


            If sentFuncion.Otorgarpermisos_sin_reporte(Principal.ModuloCodigo, Principal.NumSistemas, Principal.UsuCodigo, "MODULOS", "USUARIO", "SISTEMAS", "MODULOUSUARIO", frm.cmdAnterior, frm.cmdPrimero, frm.cmdSiguiente, frm.cmdUltimo, frm.cmdEliminar, frm.cmdBuscar, frm.cmdNuevo, frm.cmdModificar, Principal.EmpCodigo) = False Then
                MsgBox("Usuario no tiene Permiso", 64, "Error")
            End If

        End If
    End Sub

    ''' <summary>
    ''' Same pattern as the other handlers, with the search button written cmdbuscar. Case does not
    ''' matter to the compiler.
    ''' </summary>
    Private Sub TipoDeTransporteToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles TipoDeTransporteToolStripMenuItem.Click
        Dim frm As New TipoTransporte
        Principal.ModuloCodigo = "Tipo de Transporte"
        If sentFuncion.Entrar_OpciondeMenu(Principal.UsuCodigo, Principal.ModuloCodigo, Principal.EmpCodigo, Principal.NumSistemas) = 0 Then
            MsgBox("Acceso Denegado", 16, "Control de Acceso")
        Else
            AbreForm(frm)

            If sentFuncion.Otorgarpermisos_sin_reporte(Principal.ModuloCodigo, Principal.NumSistemas, Principal.UsuCodigo, "MODULOS", "USUARIO", "SISTEMAS", "MODULOUSUARIO", frm.cmdAnterior, frm.cmdPrimero, frm.cmdSiguiente, frm.cmdUltimo, frm.cmdEliminar, frm.cmdbuscar, frm.cmdNuevo, frm.cmdModificar, Principal.EmpCodigo) = False Then
                MsgBox("Usuario no tiene Permiso", 64, "Error")
            End If

        End If
    End Sub

    ''' <summary>
    ''' The module string "Vehiculos" has no accent, although the menu item name does. The access
    ''' check receives this unaccented string exactly as written.
    ''' </summary>
    Private Sub VehículosToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles VehículosToolStripMenuItem.Click
        Dim frm As New Vehiculos
        Principal.ModuloCodigo = "Vehiculos"
        If sentFuncion.Entrar_OpciondeMenu(Principal.UsuCodigo, Principal.ModuloCodigo, Principal.EmpCodigo, Principal.NumSistemas) = 0 Then
            MsgBox("Acceso Denegado", 16, "Control de Acceso")
        Else
            AbreForm(frm)


            If sentFuncion.Otorgarpermisos_sin_reporte(Principal.ModuloCodigo, Principal.NumSistemas, Principal.UsuCodigo, "MODULOS", "USUARIO", "SISTEMAS", "MODULOUSUARIO", frm.cmdAnterior, frm.cmdPrimero, frm.cmdSiguiente, frm.cmdUltimo, frm.cmdEliminar, frm.cmdBuscar, frm.cmdNuevo, frm.cmdModificar, Principal.EmpCodigo) = False Then
                MsgBox("Usuario no tiene Permiso", 64, "Error")
            End If

        End If
    End Sub

#End Region


End Class
End Namespace

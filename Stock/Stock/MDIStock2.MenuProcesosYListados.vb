' Menu handlers on the main MDI form open stock, sales, inventory, price, vehicle, currency,
' customer, product and supplier screens. Almost every handler follows one sequence. It creates
' the form, stores the option's database name in the shared ModuloCodigo field, and asks
' sentFuncion.Entrar_OpciondeMenu whether the current user, company and system may enter that
' option. Only a nonzero answer opens the form. After that, an Otorgarpermisos variant receives
' the form's command buttons together with the module, user, system and module-user table names.
' ModuloCodigo must be assigned before both calls, because both read the same field as the option
' key.
Imports Funcion.Funcion
Namespace Stock
Partial Public Class MDIStock2
    Inherits MetroFramework.Forms.MetroForm

#Region "Reportes"

#Region "Informes"
#Region "Stock"


    ''' <summary>
    ''' Opens RangodeComprobantes under the option "Rango de Comprobantes". The form object is built
    ''' before the access check, so its constructor runs even when access is then denied.
    ''' </summary>
    Private Sub ActualizarPrecioDeVentaDeProductosToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ActualizarPrecioDeVentaDeProductosToolStripMenuItem.Click
        Dim frm As New RangodeComprobantes

        ModuloCodigo = "Rango de Comprobantes" 'El nombre de la opción dentro de la B.D.
        ' A result of 0 is the only refusal. The user gets a critical message box and nothing is
        ' shown.
        If sentFuncion.Entrar_OpciondeMenu(UsuCodigo, ModuloCodigo, EmpCodigo, NumSistemas) = 0 Then
            MsgBox("Acceso Denegado", MsgBoxStyle.Critical, "Control de Acceso")
        Else
            ' The form is opened first, and only then are its eight navigation and edit buttons
            ' handed to the permission routine, so that routine works on a form that already
            ' exists.
            AbreForm(frm)
            If Not Me.sentFuncion.Otorgarpermisos_sin_reporte(ModuloCodigo, NumSistemas, UsuCodigo, "MODULOS", "USUARIO", "SISTEMAS", "MODULOUSUARIO", frm.cmdAnterior, frm.cmdPrimero, frm.cmdSiguiente, frm.cmdUltimo, frm.cmdEliminar, frm.cmdbuscar _
            , frm.cmdNuevo, frm.cmdModificar, EmpCodigo) Then

                ' A False result only produces this informational message. The form opened above
                ' stays open either way.
                MsgBox("Usuario no tiene Permiso", MsgBoxStyle.Information, "Error")
            End If
        End If
    End Sub
#End Region
#End Region
#Region "Ventas"

#Region "Ventas"


    ''' <summary>
    ''' Opens AnularPresupuesto2 under "Anular Presupuesto". Only the entry check applies here, and
    ''' no button permissions are passed afterwards.
    ''' </summary>
    Private Sub RangoDeComprobantesToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RangoDeComprobantesToolStripMenuItem.Click
        Dim frm As New AnularPresupuesto2

        ModuloCodigo = "Anular Presupuesto" 'El nombre de la opción dentro de la B.D.
        If sentFuncion.Entrar_OpciondeMenu(UsuCodigo, ModuloCodigo, EmpCodigo, NumSistemas) = 0 Then
            MsgBox("Acceso Denegado", MsgBoxStyle.Critical, "Control de Acceso")
        Else
            AbreForm(frm)
        End If
    End Sub

    ''' <summary>
    ''' Opens AnularVenta built with True under "Anular Venta". As with the previous handler, there
    ''' is no second permission call after the form opens.
    ''' </summary>
    Private Sub AnularFacturaToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles AnularFacturaToolStripMenuItem.Click
        Dim frm As New AnularVenta(True)

        ModuloCodigo = "Anular Venta" 'El nombre de la opción dentro de la B.D.
        If sentFuncion.Entrar_OpciondeMenu(UsuCodigo, ModuloCodigo, EmpCodigo, NumSistemas) = 0 Then
            MsgBox("Acceso Denegado", MsgBoxStyle.Critical, "Control de Acceso")
        Else
            AbreForm(frm)
        End If
    End Sub
#End Region

#Region "Devolución de ventas"

    ''' <summary>
    ''' Opens AnularDevolucionVenta built with False under "Anular Devolucion". After opening, it
    ''' runs the same eight-button permission call as the other maintenance screens.
    ''' </summary>
    Private Sub AnularDevaToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles AnularDevaToolStripMenuItem.Click
        Dim frm As New AnularDevolucionVenta(False)

        ModuloCodigo = "Anular Devolucion" 'El nombre de la opción dentro de la B.D.
        If sentFuncion.Entrar_OpciondeMenu(UsuCodigo, ModuloCodigo, EmpCodigo, NumSistemas) = 0 Then
            MsgBox("Acceso Denegado", MsgBoxStyle.Critical, "Control de Acceso")
        Else
            AbreForm(frm)
#Region "Boton anular"
            ' Only frm.cmdAnular comes from the opened form. The seven CustomButton objects
            ' created here belong to no form, so whatever the permission routine does to them
            ' changes nothing visible; they fill the rest of the routine's button parameters in
            ' the order it expects.
            Dim btnanular As New MetroFormCustomControls.CustomButton
            Dim btnEliminar As New MetroFormCustomControls.CustomButton
            Dim btnImprimir As New MetroFormCustomControls.CustomButton
            Dim btnMostrar As New MetroFormCustomControls.CustomButton
            Dim btnSiguiente As New MetroFormCustomControls.CustomButton
            Dim btnPrimero As New MetroFormCustomControls.CustomButton
            Dim btnUltimo As New MetroFormCustomControls.CustomButton
            ' The form's own button goes in the first button position, ahead of the seven loose
            ' buttons, so the permission tied to that position is the one that reaches the visible
            ' cancel button.
            If Not Me.sentFuncion.Otorgarpermisos_sin_reporte(ModuloCodigo, NumSistemas, UsuCodigo, "MODULOS", "USUARIO", "SISTEMAS", "MODULOUSUARIO", frm.cmdAnular, btnanular, btnEliminar, btnImprimir, btnMostrar, btnSiguiente, btnPrimero, btnUltimo, EmpCodigo) Then
                MsgBox("Usuario no tiene Permiso", MsgBoxStyle.Information, "Error")
            End If
#End Region
        End If
    End Sub

#End Region
#End Region
#Region "Ventas"

#Region "Listado de Comisión"

    ''' <summary>
    ''' Opens VentasComision under "Listado de Comisiones". This handler uses a modal dialog instead
    ''' of AbreForm and passes no buttons to a permission routine.
    ''' </summary>
    Private Sub ActualizarPromedioComisiónToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ActualizarPromedioComisiónToolStripMenuItem.Click
        Dim frm As New VentasComision

        ModuloCodigo = "Listado de Comisiones" 'El nombre de la opción dentro de la B.D.
        If sentFuncion.Entrar_OpciondeMenu(UsuCodigo, ModuloCodigo, EmpCodigo, NumSistemas) = 0 Then
            MsgBox("Acceso Denegado", MsgBoxStyle.Critical, "Control de Acceso")
        Else
            ' ShowDialog blocks until the user closes the form. A form shown modally is not
            ' disposed on close, so Dispose releases it explicitly once control returns here.
            frm.ShowDialog()
            frm.Dispose()
        End If
    End Sub
#End Region
#End Region
#Region "Inventario"
#Region "Cierre"
#Region "Listado de Cierre"

    ''' <summary>
    ''' Opens CierreInventarioGeneral under "Cierre Inventario General". The report-style permission
    ''' call checks a single button, cmdCierre.
    ''' </summary>
    Private Sub GeneralToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles GeneralToolStripMenuItem.Click
        Dim frm As New CierreInventarioGeneral

        ModuloCodigo = "Cierre Inventario General" 'El nombre de la opción dentro de la B.D.
        If sentFuncion.Entrar_OpciondeMenu(UsuCodigo, ModuloCodigo, EmpCodigo, NumSistemas) = 0 Then
            MsgBox("Acceso Denegado", MsgBoxStyle.Critical, "Control de Acceso")
        Else
            AbreForm(frm)
            ' Otorgarpermisos_reportes takes one button rather than the eight taken by the
            ' sin_reporte variant. For these screens that button is the one that runs the closing
            ' process.
            If Not Me.sentFuncion.Otorgarpermisos_reportes(ModuloCodigo, NumSistemas, UsuCodigo, "MODULOS", "USUARIO", "SISTEMAS", "MODULOUSUARIO", frm.cmdCierre, EmpCodigo) Then

                MsgBox("Usuario no tiene Permiso", MsgBoxStyle.Information, "Error")
            End If
        End If
    End Sub

    ''' <summary>
    ''' Same flow as the general closing handler, but for CierreInventarioParcial under "Cierre
    ''' Inventario Parcial", again checking only cmdCierre.
    ''' </summary>
    Private Sub ParcialToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ParcialToolStripMenuItem.Click
        Dim frm As New CierreInventarioParcial

        ModuloCodigo = "Cierre Inventario Parcial" 'El nombre de la opción dentro de la B.D.
        If sentFuncion.Entrar_OpciondeMenu(UsuCodigo, ModuloCodigo, EmpCodigo, NumSistemas) = 0 Then
            MsgBox("Acceso Denegado", MsgBoxStyle.Critical, "Control de Acceso")
        Else
            AbreForm(frm)
            If Not Me.sentFuncion.Otorgarpermisos_reportes(ModuloCodigo, NumSistemas, UsuCodigo, "MODULOS", "USUARIO", "SISTEMAS", "MODULOUSUARIO", frm.cmdCierre, EmpCodigo) Then

                MsgBox("Usuario no tiene Permiso", MsgBoxStyle.Information, "Error")
            End If
        End If
    End Sub

#End Region
#End Region
#End Region

    ''' <summary>
    ''' Opens GeneraPrecios under "Actualización de Listas de Precios". The single button passed to
    ''' the report permission routine is cmdlimpiar.
    ''' </summary>
    Private Sub ActualizarListaDePreciosToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ActualizarListaDePreciosToolStripMenuItem.Click
        Dim frm As New GeneraPrecios

        ModuloCodigo = "Actualización de Listas de Precios" 'El nombre de la opción dentro de la B.D.
        If sentFuncion.Entrar_OpciondeMenu(UsuCodigo, ModuloCodigo, EmpCodigo, NumSistemas) = 0 Then
            MsgBox("Acceso Denegado", MsgBoxStyle.Critical, "Control de Acceso")
        Else
            AbreForm(frm)
            If Not Me.sentFuncion.Otorgarpermisos_reportes(ModuloCodigo, NumSistemas, UsuCodigo, "MODULOS", "USUARIO", "SISTEMAS", "MODULOUSUARIO", frm.cmdlimpiar, EmpCodigo) Then

                MsgBox("Usuario no tiene Permiso", MsgBoxStyle.Information, "Error")
            End If
        End If
    End Sub

    'Vinculo1
    Private Sub GeneraciónDeGarantíasToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles GeneraciónDeGarantíasToolStripMenuItem.Click
        ' The extra CustomButton created here belongs to no form. It fills the last button
        ' parameter of Otorgarpermisos_sin_reporte_anular after the eight buttons taken from
        ' GeneracionGarantia.
        Dim frm As New GeneracionGarantia
        Dim btnimprimir As New MetroFormCustomControls.CustomButton
        ModuloCodigo = "Generación de Garantías" 'El nombre de la opción dentro de la B.D.
        If sentFuncion.Entrar_OpciondeMenu(UsuCodigo, ModuloCodigo, EmpCodigo, NumSistemas) = 0 Then
            MsgBox("Acceso Denegado", MsgBoxStyle.Critical, "Control de Acceso")
        Else
            ' Here permissions are applied before the form is displayed. ShowDialog below blocks,
            ' so any call placed after it would run only once the dialog had already closed.
            If Not Me.sentFuncion.Otorgarpermisos_sin_reporte_anular(ModuloCodigo, NumSistemas, UsuCodigo, "MODULOS", "USUARIO", "SISTEMAS", "MODULOUSUARIO", frm.cmdAnterior, frm.cmdPrimero, frm.cmdSiguiente, frm.cmdUltimo, frm.cmdEliminar, frm.cmdImprimir, frm.cmdNuevo, frm.cmdBuscar, btnimprimir, EmpCodigo) Then

                MsgBox("Usuario no tiene Permiso", MsgBoxStyle.Information, "Error")
            End If
            ' Tag is set to 2 before ShowDialog, so the form already carries that value when its
            ' Load and later events run.
            frm.Tag = 2
            frm.ShowDialog()
            ' Releases the modal form after it closes, since closing a dialog shown with
            ' ShowDialog does not dispose it.
            frm.Dispose()
        End If
    End Sub
#End Region
#Region "Vehiculos"

    ''' <summary>
    ''' Opens DescargaVehiculos under "Descarga Camiones". As in the guarantees handler, the eight
    ''' buttons are submitted before the modal ShowDialog, so they are set by the time the form
    ''' appears.
    ''' </summary>
    Private Sub DescargaVehículosToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DescargaVehículosToolStripMenuItem.Click
        Dim frm As New DescargaVehiculos

        ModuloCodigo = "Descarga Camiones" 'El nombre de la opción dentro de la B.D.
        If sentFuncion.Entrar_OpciondeMenu(UsuCodigo, ModuloCodigo, EmpCodigo, NumSistemas) = 0 Then
            MsgBox("Acceso Denegado", MsgBoxStyle.Critical, "Control de Acceso")
        Else
            If Not Me.sentFuncion.Otorgarpermisos_sin_reporte(ModuloCodigo, NumSistemas, UsuCodigo, "MODULOS", "USUARIO", "SISTEMAS", "MODULOUSUARIO", frm.cmdAnterior, frm.cmdPrimero, frm.cmdSiguiente, frm.cmdUltimo, frm.cmdEliminar, frm.cmdBuscar _
            , frm.cmdNuevo, frm.cmdModificar, EmpCodigo) Then

                MsgBox("Usuario no tiene Permiso", MsgBoxStyle.Information, "Error")
            End If
            frm.ShowDialog()
            frm.Dispose()
        End If
    End Sub
#End Region
#Region "Verificacion de Precios"

    Private Sub VerificaciónProductosToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles VerificaciónProductosToolStripMenuItem.Click
        ' Verificacion is the only form here that is made an MDI child of this window.
        ' IsMdiContainer has to be True before MdiParent is assigned, or the assignment is
        ' rejected.
        Dim frm As New Verificacion
        Me.IsMdiContainer = True
        frm.MdiParent = Me

        ModuloCodigo = "Verificacion" 'El nombre de la opción dentro de la B.D.
        If sentFuncion.Entrar_OpciondeMenu(UsuCodigo, ModuloCodigo, EmpCodigo, NumSistemas) = 0 Then
            MsgBox("Acceso Denegado", MsgBoxStyle.Critical, "Control de Acceso")
            ' Because the form was created and attached to this MDI parent before the access
            ' check, a refusal disposes it here instead of leaving an unused child behind.
            frm.Dispose()

        Else

            ' Show returns immediately without blocking, so the permission call on cmdVerificar
            ' that follows acts on the form while it is already open.
            frm.Show()
            If Not Me.sentFuncion.Otorgarpermisos_reportes(ModuloCodigo, NumSistemas, UsuCodigo, "MODULOS", "USUARIO", "SISTEMAS", "MODULOUSUARIO", frm.cmdVerificar, EmpCodigo) Then

                MsgBox("Usuario no tiene Permiso", MsgBoxStyle.Information, "Error")
            End If
        End If
    End Sub

#End Region
#Region "Monedas"
#Region "Listado de Monedas y Cotizaciones"

    ''' <summary>
    ''' Opens RangoMonedaCotizacion under "Rango de Monedas y Cotizaciones". The report permission
    ''' routine receives cmdMostrar, the button that produces the listing.
    ''' </summary>
    Private Sub MonedasYCotizacionesToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MonedasYCotizacionesToolStripMenuItem.Click
        Dim frm As New RangoMonedaCotizacion

        ModuloCodigo = "Rango de Monedas y Cotizaciones" 'El nombre de la opción dentro de la B.D.
        If sentFuncion.Entrar_OpciondeMenu(UsuCodigo, ModuloCodigo, EmpCodigo, NumSistemas) = 0 Then
            MsgBox("Acceso Denegado", MsgBoxStyle.Critical, "Control de Acceso")
        Else
            AbreForm(frm)
            If Not Me.sentFuncion.Otorgarpermisos_reportes(ModuloCodigo, NumSistemas, UsuCodigo, "MODULOS", "USUARIO", "SISTEMAS", "MODULOUSUARIO", frm.cmdMostrar, EmpCodigo) Then

                MsgBox("Usuario no tiene Permiso", MsgBoxStyle.Information, "Error")
            End If
        End If
    End Sub

#End Region
#End Region

#Region "Clientes"
#Region "Listado de Clientes"

    ''' <summary>
    ''' Opens RangoCliente under "Listado de Cliente". The report flow is the same: entry check,
    ''' AbreForm, then a permission check on cmdMostrar.
    ''' </summary>
    Private Sub ClientesToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ClientesToolStripMenuItem.Click
        Dim frm As New RangoCliente

        ModuloCodigo = "Listado de Cliente"
        If sentFuncion.Entrar_OpciondeMenu(UsuCodigo, ModuloCodigo, EmpCodigo, NumSistemas) = 0 Then
            MsgBox("Acceso Denegado", MsgBoxStyle.Critical, "Control de Acceso")
        Else
            AbreForm(frm)
            If Not Me.sentFuncion.Otorgarpermisos_reportes(ModuloCodigo, NumSistemas, UsuCodigo, "MODULOS", "USUARIO", "SISTEMAS", "MODULOUSUARIO", frm.cmdMostrar, EmpCodigo) Then

                MsgBox("Usuario no tiene Permiso", MsgBoxStyle.Information, "Error")
            End If
        End If
    End Sub

#End Region
#End Region
#Region "Productos"
#Region "Listado de Productos"

    ''' <summary>
    ''' Opens RangoProducto under "Listado de Producto", checking only cmdMostrar after the form
    ''' opens.
    ''' </summary>
    Private Sub ProductosToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ProductosToolStripMenuItem.Click
        Dim frm As New RangoProducto

        ModuloCodigo = "Listado de Producto"
        If sentFuncion.Entrar_OpciondeMenu(UsuCodigo, ModuloCodigo, EmpCodigo, NumSistemas) = 0 Then
            MsgBox("Acceso Denegado", MsgBoxStyle.Critical, "Control de Acceso")
        Else
            AbreForm(frm)
            If Not Me.sentFuncion.Otorgarpermisos_reportes(ModuloCodigo, NumSistemas, UsuCodigo, "MODULOS", "USUARIO", "SISTEMAS", "MODULOUSUARIO", frm.cmdMostrar, EmpCodigo) Then

                MsgBox("Usuario no tiene Permiso", MsgBoxStyle.Information, "Error")
            End If
        End If
    End Sub

#End Region
#End Region
#Region "Proveedores"

#Region "Listado de Proveedores"

    ''' <summary>
    ''' Opens RangoProveedor under "Listado de Proveedor", following the same single-button report
    ''' flow as the customer and product listings.
    ''' </summary>
    Private Sub ProveedoresToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ProveedoresToolStripMenuItem.Click
        Dim frm As New RangoProveedor

        ModuloCodigo = "Listado de Proveedor"
        If sentFuncion.Entrar_OpciondeMenu(UsuCodigo, ModuloCodigo, EmpCodigo, NumSistemas) = 0 Then
            MsgBox("Acceso Denegado", MsgBoxStyle.Critical, "Control de Acceso")
        Else
            AbreForm(frm)
            If Not Me.sentFuncion.Otorgarpermisos_reportes(ModuloCodigo, NumSistemas, UsuCodigo, "MODULOS", "USUARIO", "SISTEMAS", "MODULOUSUARIO", frm.cmdMostrar, EmpCodigo) Then

                MsgBox("Usuario no tiene Permiso", MsgBoxStyle.Information, "Error")
            End If
        End If
    End Sub
#End Region
#End Region
#Region "Clientes"
#Region "Listado de Clientes sin Movimientos"
    'Vinculo88
    Private Sub ClientesSinMovimientoToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ClientesSinMovimientoToolStripMenuItem.Click
        ' Opens RangoClienteSinMovimiento under "Listado de Clientes sin Movimiento". The entry
        ' check and the cmdMostrar permission both use that option name.
        Dim frm As New RangoClienteSinMovimiento

        ModuloCodigo = "Listado de Clientes sin Movimiento"
        If sentFuncion.Entrar_OpciondeMenu(UsuCodigo, ModuloCodigo, EmpCodigo, NumSistemas) = 0 Then
            MsgBox("Acceso Denegado", MsgBoxStyle.Critical, "Control de Acceso")
        Else
            AbreForm(frm)
            If Not Me.sentFuncion.Otorgarpermisos_reportes(ModuloCodigo, NumSistemas, UsuCodigo, "MODULOS", "USUARIO", "SISTEMAS", "MODULOUSUARIO", frm.cmdMostrar, EmpCodigo) Then

                MsgBox("Usuario no tiene Permiso", MsgBoxStyle.Information, "Error")
            End If
        End If
    End Sub
#End Region
#End Region
#Region "Producto"

    ''' <summary>
    ''' Opens RangoCuentaProductoporSucursal, with the entry check and button permissions keyed on
    ''' the option name "Producto" rather than on a name specific to this report.
    ''' </summary>
    Private Sub CuentasPorSucursalToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CuentasPorSucursalToolStripMenuItem.Click
        Dim frm As New RangoCuentaProductoporSucursal

        ModuloCodigo = "Producto"
        If sentFuncion.Entrar_OpciondeMenu(UsuCodigo, ModuloCodigo, EmpCodigo, NumSistemas) = 0 Then
            MsgBox("Acceso Denegado", MsgBoxStyle.Critical, "Control de Acceso")
        Else
            AbreForm(frm)
            If Not Me.sentFuncion.Otorgarpermisos_reportes(ModuloCodigo, NumSistemas, UsuCodigo, "MODULOS", "USUARIO", "SISTEMAS", "MODULOUSUARIO", frm.cmdMostrar, EmpCodigo) Then

                MsgBox("Usuario no tiene Permiso", MsgBoxStyle.Information, "Error")
            End If
        End If
    End Sub

    ''' <summary>
    ''' Opens RangoAntiguedadStock under "Control de Antiguedad de Stock". The option string has no
    ''' diaeresis, and it must match the stored option name character for character for the entry
    ''' check to succeed.
    ''' </summary>
    Private Sub ControlDeAntigüedadDeStockToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ControlDeAntigüedadDeStockToolStripMenuItem.Click
        Dim frm As New RangoAntiguedadStock

        ModuloCodigo = "Control de Antiguedad de Stock"
        If sentFuncion.Entrar_OpciondeMenu(UsuCodigo, ModuloCodigo, EmpCodigo, NumSistemas) = 0 Then
            MsgBox("Acceso Denegado", MsgBoxStyle.Critical, "Control de Acceso")
        Else
            AbreForm(frm)
            If Not Me.sentFuncion.Otorgarpermisos_reportes(ModuloCodigo, NumSistemas, UsuCodigo, "MODULOS", "USUARIO", "SISTEMAS", "MODULOUSUARIO", frm.cmdMostrar, EmpCodigo) Then

                MsgBox("Usuario no tiene Permiso", MsgBoxStyle.Information, "Error")
            End If
        End If
    End Sub    'Vinculo89

    ''' <summary>
    ''' Opens RangoReposicionStock under "Control de Reposición de Stock". That accented option name
    ''' is the key used by both the entry check and the cmdMostrar permission call.
    ''' </summary>
    Private Sub ControlDeReposiciónDeStockToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ControlDeReposiciónDeStockToolStripMenuItem.Click
        Dim frm As New RangoReposicionStock

        ModuloCodigo = "Control de Reposición de Stock"
        If sentFuncion.Entrar_OpciondeMenu(UsuCodigo, ModuloCodigo, EmpCodigo, NumSistemas) = 0 Then
            MsgBox("Acceso Denegado", MsgBoxStyle.Critical, "Control de Acceso")
        Else
            AbreForm(frm)
            If Not Me.sentFuncion.Otorgarpermisos_reportes(ModuloCodigo, NumSistemas, UsuCodigo, "MODULOS", "USUARIO", "SISTEMAS", "MODULOUSUARIO", frm.cmdMostrar, EmpCodigo) Then

                MsgBox("Usuario no tiene Permiso", MsgBoxStyle.Information, "Error")
            End If
        End If
    End Sub
#End Region
End Class
End Namespace

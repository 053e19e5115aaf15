Imports Funcion

Namespace Stock
Partial Public Class MDIStock2
    Inherits MetroFramework.Forms.MetroForm

    Public sentFuncion As New Funcion.Funcion


    Public Sub New()

        ' Llamada necesaria para el diseñador.
        InitializeComponent()

        ' Agregue cualquier inicialización después de la llamada a InitializeComponent().
        _size = Me.Size

    End Sub

    ''' <summary>
    ''' Opens a form as an MDI child of this window in normal state. It is the single entry point
    ''' used by every menu handler.
    ''' </summary>
    Public Sub AbreForm(ByVal formulario As MetroFramework.Forms.MetroForm)

        Dim numForms As Integer
        Dim i As Integer
        Dim Cformulario As Form

        ' With no open children this is -1, so the loop body never runs and the form is always
        ' shown.
        numForms = Me.MdiChildren.Length - 1

        For i = 0 To numForms

            Cformulario = Me.MdiChildren(i)

            ' If an open child matches, the new instance is thrown away and the existing window
            ' gets focus instead of a second copy opening.
            If Cformulario.Name Is formulario.Name Then
                formulario.Dispose()
                Cformulario.Focus()

                Exit Sub


            End If

        Next

        formulario.MdiParent = Me
        formulario.WindowState = FormWindowState.Normal
        formulario.Show()

        Refresh()


    End Sub

    ''' <summary>
    ''' Fills the header from the session globals. Each one must be non-Nothing, because Trim is
    ''' called on it directly.
    ''' </summary>
    Private Sub texto()
        MetroLink2.Text = SucDescripcion.Trim
        MetroLink1.Text = "PC " & IpMaquina.Trim
        MetroLink4.Text = EmpDescripcion.Trim
        ' The version shown is the executable's last write time, so it changes whenever the file
        ' is rewritten or copied.
        MetroLabel1.Text = "Elrivo - Stock - Versión: " & System.IO.File.GetLastWriteTime(System.Windows.Forms.Application.ExecutablePath)

    End Sub

    Private Sub MDIStock2_Load(sender As Object, e As EventArgs) Handles MyBase.Load

        ' CheckForIllegalCrossThreadCalls is a shared setting, so turning it off here affects
        ' every form in the process, not only this one.
        Form.CheckForIllegalCrossThreadCalls = False

        texto()


        Dim stockmenor As New ProductoStockMinimo
        ModuloCodigo = "Minimo de Stock"

        ' Users without access to "Minimo de Stock" get no warning and no message. The header
        ' labels are already filled because texto runs first.
        If sentFuncion.Entrar_OpciondeMenu(UsuCodigo, ModuloCodigo, EmpCodigo, NumSistemas) = 0 Then
            Exit Sub
        End If

        Dim condicion As Double
        Try


            ' This checks every branch, with no filter on the current one. It returns 1 if any
            ' product row in any existing branch has a quantity at or below its minimum stock, and
            ' 0 otherwise.
            condicion = funcion.ExecuteScalar(" SELECT CASE WHEN EXISTS (Select 1 FROM PRODUCTOSUCURSAL PS JOIN PRODUCTOS P ON P.CODPRODUCTO = PS.CODPRODUCTO  JOIN SUCURSAL S ON S.CODSUCURSAL = PS.CODSUCURSAL  WHERE PS.CANTIDAD <= P.STOCKMINIMO  ) THEN 1  ELSE 0  END AS RESULTADO ")
            If condicion = 1 Then
                If MsgBox("Hay productos que se encuentran en su minimo de Stock ¿Desea dirigirse a la pantalla de Control de Stock?", MsgBoxStyle.YesNo + MsgBoxStyle.Question, "Atención") = MsgBoxResult.Yes Then

                    AbreForm(stockmenor)

                End If

            End If


        Catch ex As Exception
            ' A failed query only skips the low-stock warning. The main window still finishes
            ' loading.
            segundos = 0

        End Try

    End Sub

    Private Shared Sub MetroLink4_Click(sender As Object, e As EventArgs) Handles MetroLink4.Click
    End Sub

    Private Shared Sub MetroLink1_Click(sender As Object, e As EventArgs) Handles MetroLink1.Click
    End Sub

    Private Sub MetroLinkEnvios_Click(sender As Object, e As EventArgs)
    End Sub

    Private Shared Sub MetroLink2_Click(sender As Object, e As EventArgs) Handles MetroLink2.Click
    End Sub

    Private Shared Sub MetroLabel1_Click(sender As Object, e As EventArgs) Handles MetroLabel1.Click
    End Sub

    Private Sub MetroLinkFacturas_Click(sender As Object, e As EventArgs)
    End Sub

    Private Sub MetroLinkPedidos_Click(sender As Object, e As EventArgs)
    End Sub

    Private Shared Sub ArchivosMenuItem_Click(sender As Object, e As EventArgs) Handles ArchivosMenuItem.Click
    End Sub

    Private Sub ProductoMenuItem_Click(sender As Object, e As EventArgs)
    End Sub

    Private Sub GeografíaToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles GeografíaToolStripMenuItem.Click
    End Sub

    Private Shared Sub VentaToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles VentaToolStripMenuItem.Click
    End Sub


    Private Sub ClienteToolStripMenuItem1_Click(sender As Object, e As EventArgs) Handles ClienteToolStripMenuItem1.Click

        Dim cliente As New Cliente
        ModuloCodigo = "Cliente"
        If sentFuncion.Entrar_OpciondeMenu(UsuCodigo, ModuloCodigo, EmpCodigo, NumSistemas) = 0 Then
            MsgBox("Acceso Denegado", MsgBoxStyle.Critical, "Control de Acceso")
            Exit Sub
        End If

        ' The access check comes first and the form is opened next. Button permissions are applied
        ' after that, to this instance's buttons.
        AbreForm(cliente)

        ModuloCodigo = "Cliente"
        ' Failing to grant permissions only shows a message. The form that was just opened stays
        ' open.
        If Not sentFuncion.Otorgarpermisos_sin_reporte(ModuloCodigo, NumSistemas, UsuCodigo, "MODULOS", "USUARIO", "SISTEMAS", "MODULOUSUARIO", cliente.cmdAnterior, cliente.cmdPrimero, cliente.cmdSiguiente, cliente.cmdUltimo, cliente.cmdEliminar, cliente.cmdBuscar, cliente.cmdNuevo, cliente.cmdModificar, EmpCodigo) Then MsgBox("Usuario no tiene Permiso", MsgBoxStyle.Information, "Error")
        ' ModuloCodigo is still set to this value after the handler returns.
        ModuloCodigo = "Modificar Limite de Credito"

    End Sub

    Private Sub ProveedorToolStripMenuItem1_Click(sender As Object, e As EventArgs) Handles ProveedorToolStripMenuItem1.Click

        Dim prov As New Proveedor
        ModuloCodigo = "Proveedor"
        If sentFuncion.Entrar_OpciondeMenu(UsuCodigo, ModuloCodigo, EmpCodigo, NumSistemas) = 0 Then
            MsgBox("Acceso Denegado", MsgBoxStyle.Critical, "Control de Acceso")
            Exit Sub
        End If

        AbreForm(prov)

        If Not sentFuncion.Otorgarpermisos_sin_reporte(ModuloCodigo, NumSistemas, UsuCodigo, "MODULOS", "USUARIO", "SISTEMAS", "MODULOUSUARIO", prov.cmdAnterior, prov.cmdPrimero, prov.cmdSiguiente, prov.cmdUltimo, prov.cmdEliminar, prov.cmdBuscar, prov.cmdNuevo, prov.cmdModificar, EmpCodigo) Then MsgBox("Usuario no tiene Permiso", MsgBoxStyle.Information, "Error")
    End Sub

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

    Private Sub ProductoToolStripMenuItem1_Click(sender As Object, e As EventArgs) Handles ProductoToolStripMenuItem1.Click

        ' Here the access check runs before the form is created, so a denied user never builds a
        ' Producto.
        ModuloCodigo = "Producto"
        If sentFuncion.Entrar_OpciondeMenu(UsuCodigo, ModuloCodigo, EmpCodigo, NumSistemas) = 0 Then
            MsgBox("Acceso Denegado", MsgBoxStyle.Critical, "Control de Acceso")
            Exit Sub
        End If

        Dim tipoproducto As New Producto

        AbreForm(tipoproducto)

        If Not sentFuncion.Otorgarpermisos_sin_reporte(ModuloCodigo, NumSistemas, UsuCodigo, "MODULOS", "USUARIO", "SISTEMAS", "MODULOUSUARIO", tipoproducto.cmdAnterior, tipoproducto.cmdPrimero, tipoproducto.cmdSiguiente, tipoproducto.cmdUltimo, tipoproducto.cmdEliminar, tipoproducto.cmdBuscar, tipoproducto.cmdNuevo, tipoproducto.cmdModificar, EmpCodigo) Then MsgBox("Usuario no tiene Permiso", MsgBoxStyle.Information, "Error")
    End Sub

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


    Private Sub MantenimientoDePreciosToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles MantenimientoDePreciosToolStripMenuItem.Click

        Dim tipolista As New MantenimientoPrecio
        ' These two buttons belong to no form. They take the slots that receive cmdNuevo and
        ' cmdModificar in the other screens.
        Dim cmdAnular, cmdImprimir As New MetroFormCustomControls.CustomButton
        ' Price maintenance uses the same module code as the price-list screen, so both are
        ' governed by one permission.
        ModuloCodigo = "Lista de Precios"
        If sentFuncion.Entrar_OpciondeMenu(UsuCodigo, ModuloCodigo, EmpCodigo, NumSistemas) = 0 Then
            MsgBox("Acceso Denegado", MsgBoxStyle.Critical, "Control de Acceso")
            Exit Sub
        End If

        AbreForm(tipolista)

        If Not sentFuncion.Otorgarpermisos_sin_reporte(ModuloCodigo, NumSistemas, UsuCodigo, "MODULOS", "USUARIO", "SISTEMAS", "MODULOUSUARIO", tipolista.cmdAnterior, tipolista.cmdPrimero, tipolista.cmdSiguiente, tipolista.cmdUltimo, tipolista.cmdEliminar, tipolista.cmdbuscar, cmdAnular, cmdImprimir, EmpCodigo) Then MsgBox("Usuario no tiene Permiso", MsgBoxStyle.Information, "Error")

    End Sub

End Class
End Namespace

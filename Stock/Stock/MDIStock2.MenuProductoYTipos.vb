' Opens one maintenance form per menu item, after checking whether the current user may use it.
' Every handler follows the same path. It creates the form and stores a module key in the shared
' ModuloCodigo field. It then asks sentFuncion whether the user identified by UsuCodigo, EmpCodigo
' and NumSistemas may enter that module. Only then does it open the form and pass the form's
' command buttons to sentFuncion.Otorgarpermisos_sin_reporte. Each click overwrites ModuloCodigo,
' so after a handler runs the field holds the key of the last option clicked.
Namespace Stock
Partial Public Class MDIStock2
    Inherits MetroFramework.Forms.MetroForm

    ''' <summary>
    ''' Serves as the template for the handlers below. The key set here is the same value passed to
    ''' both sentFuncion calls, so the access check and the button permissions always refer to one
    ''' module.
    ''' </summary>
    Private Sub PRODUCTO1ToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PRODUCTO1ToolStripMenuItem.Click


        ' The form is created before the access check so that its buttons exist when they are
        ' passed to the permission call. On denial the instance is simply not used.
        Dim f As New Familia
        ' The key is passed verbatim to both calls. Keys in this file differ in casing and spacing
        ' ("FAMILIA", "Rubro", "Categoria Producto"), so copy a key exactly rather than
        ' normalising it.
        ModuloCodigo = "FAMILIA"
        ' A result of 0 means entry is refused. Any other value, for example 1, skips the message
        ' and goes on to AbreForm.
        If sentFuncion.Entrar_OpciondeMenu(UsuCodigo, ModuloCodigo, EmpCodigo, NumSistemas) = 0 Then
            MsgBox("Acceso Denegado", vbCritical, "Control de Acceso")
        Else
            ' AbreForm runs before permissions are applied, so the form is already open when its
            ' buttons are handed over. If the next call returns False, the message appears while
            ' that form stays open.
            AbreForm(f)
            ' Besides the module key and the user, system and company codes, the call receives
            ' four fixed table-name strings and the form's eight command buttons. The buttons are
            ' given in the same order in every handler, so any form opened this way must expose
            ' all eight buttons under these names.
            If sentFuncion.Otorgarpermisos_sin_reporte(ModuloCodigo, NumSistemas, UsuCodigo, "MODULOS", "USUARIO", "SISTEMAS", "MODULOUSUARIO", f.cmdAnterior, f.cmdPrimero, f.cmdSiguiente, f.cmdUltimo, f.cmdEliminar, f.cmdBuscar, f.cmdNuevo, f.cmdModificar, EmpCodigo) = False Then
                MsgBox("Usuario no tiene Permiso", vbInformation, "Error")
                Exit Sub
            End If

        End If


    End Sub

    ''' <summary>
    ''' Same sequence as the first handler; only the form type and the module key change. A change
    ''' to the flow above has to be repeated here and in every handler below.
    ''' </summary>
    Private Sub PRODUCTO2ToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PRODUCTO2ToolStripMenuItem.Click

        Dim p As New Linea
        ModuloCodigo = "LINEA"

        If sentFuncion.Entrar_OpciondeMenu(UsuCodigo, ModuloCodigo, EmpCodigo, NumSistemas) = 0 Then
            MsgBox("Acceso Denegado", vbCritical, "Control de Acceso")
        Else
            AbreForm(p)
            If sentFuncion.Otorgarpermisos_sin_reporte(ModuloCodigo, NumSistemas, UsuCodigo, "MODULOS", "USUARIO", "SISTEMAS", "MODULOUSUARIO", p.cmdAnterior, p.cmdPrimero, p.cmdSiguiente, p.cmdUltimo, p.cmdEliminar, p.cmdBuscar, p.cmdNuevo, p.cmdModificar, EmpCodigo) = False Then
                MsgBox("Usuario no tiene Permiso", vbInformation, "Error")
                Exit Sub
            End If
        End If

    End Sub

    Private Sub PRODUCTO3ToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PRODUCTO3ToolStripMenuItem.Click
        Dim p As New Rubro

        ' "Rubro" uses mixed case, unlike "FAMILIA" and "LINEA" above.
        ModuloCodigo = "Rubro"

        If sentFuncion.Entrar_OpciondeMenu(UsuCodigo, ModuloCodigo, EmpCodigo, NumSistemas) = 0 Then
            MsgBox("Acceso Denegado", vbCritical, "Control de Acceso")
        Else
            AbreForm(p)
            If sentFuncion.Otorgarpermisos_sin_reporte(ModuloCodigo, NumSistemas, UsuCodigo, "MODULOS", "USUARIO", "SISTEMAS", "MODULOUSUARIO", p.cmdAnterior, p.cmdPrimero, p.cmdSiguiente, p.cmdUltimo, p.cmdEliminar, p.cmdBuscar, p.cmdNuevo, p.cmdModificar, EmpCodigo) = False Then
                MsgBox("Usuario no tiene Permiso", vbInformation, "Error")
                Exit Sub
            End If
        End If
    End Sub

    ''' <summary>
    ''' The module key here is multi-word text with a space.
    ''' </summary>
    Private Sub CategoríaToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CategoríaToolStripMenuItem.Click
        Dim p As New Categoria

        ModuloCodigo = "Categoria Producto"

        If sentFuncion.Entrar_OpciondeMenu(UsuCodigo, ModuloCodigo, EmpCodigo, NumSistemas) = 0 Then
            MsgBox("Acceso Denegado", vbCritical, "Control de Acceso")
        Else
            AbreForm(p)
            If sentFuncion.Otorgarpermisos_sin_reporte(ModuloCodigo, NumSistemas, UsuCodigo, "MODULOS", "USUARIO", "SISTEMAS", "MODULOUSUARIO", p.cmdAnterior, p.cmdPrimero, p.cmdSiguiente, p.cmdUltimo, p.cmdEliminar, p.cmdBuscar, p.cmdNuevo, p.cmdModificar, EmpCodigo) = False Then
                MsgBox("Usuario no tiene Permiso", vbInformation, "Error")
                Exit Sub
            End If
        End If
    End Sub

    Private Sub SubCategoríaToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SubCategoríaToolStripMenuItem.Click
        Dim p As New SubCategoria

        ' This key differs from the category key only by its "Sub " prefix, so the two options are
        ' checked and granted separately.
        ModuloCodigo = "Sub Categoria Producto"

        If sentFuncion.Entrar_OpciondeMenu(UsuCodigo, ModuloCodigo, EmpCodigo, NumSistemas) = 0 Then
            MsgBox("Acceso Denegado", vbCritical, "Control de Acceso")
        Else
            AbreForm(p)
            If sentFuncion.Otorgarpermisos_sin_reporte(ModuloCodigo, NumSistemas, UsuCodigo, "MODULOS", "USUARIO", "SISTEMAS", "MODULOUSUARIO", p.cmdAnterior, p.cmdPrimero, p.cmdSiguiente, p.cmdUltimo, p.cmdEliminar, p.cmdBuscar, p.cmdNuevo, p.cmdModificar, EmpCodigo) = False Then
                MsgBox("Usuario no tiene Permiso", vbInformation, "Error")
                Exit Sub
            End If
        End If
    End Sub

    Private Sub MarcaToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MarcaToolStripMenuItem.Click
        ' The form type is the upper-case class MARCAS, while its module key is written "Marca".
        Dim p As New MARCAS

        ModuloCodigo = "Marca"

        If sentFuncion.Entrar_OpciondeMenu(UsuCodigo, ModuloCodigo, EmpCodigo, NumSistemas) = 0 Then
            MsgBox("Acceso Denegado", vbCritical, "Control de Acceso")
        Else
            AbreForm(p)
            If sentFuncion.Otorgarpermisos_sin_reporte(ModuloCodigo, NumSistemas, UsuCodigo, "MODULOS", "USUARIO", "SISTEMAS", "MODULOUSUARIO", p.cmdAnterior, p.cmdPrimero, p.cmdSiguiente, p.cmdUltimo, p.cmdEliminar, p.cmdBuscar, p.cmdNuevo, p.cmdModificar, EmpCodigo) = False Then
                MsgBox("Usuario no tiene Permiso", vbInformation, "Error")
                Exit Sub
            End If
        End If
    End Sub
    Private Sub PRODUCTO4ToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PRODUCTO4ToolStripMenuItem.Click
        Dim p As New frmColor

        ' The key comes from PRODUCTO4 rather than a literal. What is checked and granted
        ' therefore depends on whatever that value holds at the moment of the click.
        ModuloCodigo = PRODUCTO4

        If sentFuncion.Entrar_OpciondeMenu(UsuCodigo, ModuloCodigo, EmpCodigo, NumSistemas) = 0 Then
            MsgBox("Acceso Denegado", vbCritical, "Control de Acceso")
        Else
            AbreForm(p)
            If sentFuncion.Otorgarpermisos_sin_reporte(ModuloCodigo, NumSistemas, UsuCodigo, "MODULOS", "USUARIO", "SISTEMAS", "MODULOUSUARIO", p.cmdAnterior, p.cmdPrimero, p.cmdSiguiente, p.cmdUltimo, p.cmdEliminar, p.cmdBuscar, p.cmdNuevo, p.cmdModificar, EmpCodigo) = False Then
                MsgBox("Usuario no tiene Permiso", vbInformation, "Error")
                Exit Sub
            End If
        End If
    End Sub

    Private Sub PRODUCTO5ToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PRODUCTO5ToolStripMenuItem.Click
        Dim p As New Talle

        ' As with the color form, the key comes from PRODUCTO5 instead of a literal string.
        ModuloCodigo = PRODUCTO5

        If sentFuncion.Entrar_OpciondeMenu(UsuCodigo, ModuloCodigo, EmpCodigo, NumSistemas) = 0 Then
            MsgBox("Acceso Denegado", vbCritical, "Control de Acceso")
        Else
            AbreForm(p)
            If sentFuncion.Otorgarpermisos_sin_reporte(ModuloCodigo, NumSistemas, UsuCodigo, "MODULOS", "USUARIO", "SISTEMAS", "MODULOUSUARIO", p.cmdAnterior, p.cmdPrimero, p.cmdSiguiente, p.cmdUltimo, p.cmdEliminar, p.cmdBuscar, p.cmdNuevo, p.cmdModificar, EmpCodigo) = False Then
                MsgBox("Usuario no tiene Permiso", vbInformation, "Error")
                Exit Sub
            End If
        End If

    End Sub
    Private Sub TipoDeComprobanteToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TipoDeComprobanteToolStripMenuItem.Click
        Dim p As New TipoComprobante

        ' The key is passed with its spaces intact, like the other multi-word keys.
        ModuloCodigo = "Tipo de Comprobante"

        If sentFuncion.Entrar_OpciondeMenu(UsuCodigo, ModuloCodigo, EmpCodigo, NumSistemas) = 0 Then
            MsgBox("Acceso Denegado", vbCritical, "Control de Acceso")
        Else
            AbreForm(p)
            If sentFuncion.Otorgarpermisos_sin_reporte(ModuloCodigo, NumSistemas, UsuCodigo, "MODULOS", "USUARIO", "SISTEMAS", "MODULOUSUARIO", p.cmdAnterior, p.cmdPrimero, p.cmdSiguiente, p.cmdUltimo, p.cmdEliminar, p.cmdBuscar, p.cmdNuevo, p.cmdModificar, EmpCodigo) = False Then
                MsgBox("Usuario no tiene Permiso", vbInformation, "Error")
                Exit Sub
            End If
        End If
    End Sub

    Private Sub TipoDeClienteToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TipoDeClienteToolStripMenuItem.Click
        Dim p As New TipoCliente

        ' Same flow once more, for the TipoCliente form under its own key.
        ModuloCodigo = "Tipo de Cliente"

        If sentFuncion.Entrar_OpciondeMenu(UsuCodigo, ModuloCodigo, EmpCodigo, NumSistemas) = 0 Then
            MsgBox("Acceso Denegado", vbCritical, "Control de Acceso")
        Else
            AbreForm(p)
            If sentFuncion.Otorgarpermisos_sin_reporte(ModuloCodigo, NumSistemas, UsuCodigo, "MODULOS", "USUARIO", "SISTEMAS", "MODULOUSUARIO", p.cmdAnterior, p.cmdPrimero, p.cmdSiguiente, p.cmdUltimo, p.cmdEliminar, p.cmdBuscar, p.cmdNuevo, p.cmdModificar, EmpCodigo) = False Then
                MsgBox("Usuario no tiene Permiso", vbInformation, "Error")
                Exit Sub
            End If
        End If
    End Sub

    Private Sub ConceptoDeAjusteToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ConceptoDeAjusteToolStripMenuItem.Click
        ' This handler differs from all the others: it applies permissions first and then shows
        ' the form modally instead of through AbreForm.
        Dim p As New Concepto

        ModuloCodigo = "Concepto de Ajuste"

        If sentFuncion.Entrar_OpciondeMenu(UsuCodigo, ModuloCodigo, EmpCodigo, NumSistemas) = 0 Then
            MsgBox("Acceso Denegado", vbCritical, "Control de Acceso")
        Else
            ' Permissions are applied before the form is shown because ShowDialog blocks until the
            ' dialog closes. Setting the buttons after that call would only reach a form the user
            ' can no longer use. When this returns False, Exit Sub leaves before ShowDialog, so
            ' the form is never displayed.
            If sentFuncion.Otorgarpermisos_sin_reporte(ModuloCodigo, NumSistemas, UsuCodigo, "MODULOS", "USUARIO", "SISTEMAS", "MODULOUSUARIO", p.cmdAnterior, p.cmdPrimero, p.cmdSiguiente, p.cmdUltimo, p.cmdEliminar, p.cmdBuscar, p.cmdNuevo, p.cmdModificar, EmpCodigo) = False Then
                MsgBox("Usuario no tiene Permiso", vbInformation, "Error")
                Exit Sub
            End If
            ' Control returns to this line only after the user closes the Concepto form.
            p.ShowDialog()
            ' A form shown with ShowDialog is hidden, not disposed, when it closes, so this call
            ' is what releases its resources once the modal session ends.
            p.Dispose()
        End If

    End Sub
End Class
End Namespace

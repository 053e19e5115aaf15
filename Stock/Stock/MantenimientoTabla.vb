Namespace Stock
''' <summary>
''' The program's maintenance screen of a table (Archivos > Tablas): the code and description of
''' each row of the company, browsed with Primero/Anterior/Siguiente/Ultimo, found with Buscar, and
''' added, changed or deleted with Nuevo/Modificar/Grabar/Cancelar/Eliminar, as on the TipoCliente
''' and Linea screens. Each screen on it gives its data class's calls and shows and clears its own
''' other fields.
''' </summary>
Partial Public Class MantenimientoTabla
    ''' <summary>The internal code of each row, in the order browsed.</summary>
    Private dtCodigo As New DataTable
    Private posicion As Integer
    ''' <summary>The internal code of the row shown; 0 when none is shown.</summary>
    Protected codigo As Long
    ''' <summary>0 while a new row is entered, 2 while the row shown is changed, 1 otherwise.</summary>
    Protected estado As Integer = 1

    ''' <summary>
    ''' The data class of the screens whose table holds only code, number and description; the
    ''' others give their own calls below.
    ''' </summary>
    Protected tablaSimple As SentTablas.TablaSimple
    ''' <summary>Table, description, code and number columns of the search, and its title.</summary>
    Protected busqueda() As String

    ''' <summary>The codes of the company's rows (first column).</summary>
    Protected Overridable Function Codigos() As DataTable
        Return tablaSimple.DsRecorrerCodigo(EmpCodigo)
    End Function

    ''' <summary>The row of that code: number and description first, then the screen's other columns.</summary>
    Protected Overridable Function Descripcion(ByVal cod As Long) As DataTable
        Return tablaSimple.DsRecorrerDescripcion(cod)
    End Function

    Protected Overridable Function Insertar() As Boolean
        Return tablaSimple.Insertar(TextBox1.Text.Trim, TextBox2.Text.Trim, UsuCodigo, EmpCodigo)
    End Function

    Protected Overridable Function Modificar() As Boolean
        Return tablaSimple.Modificar(codigo, TextBox1.Text.Trim, TextBox2.Text.Trim, UsuCodigo, EmpCodigo)
    End Function

    Protected Overridable Function Eliminar() As Boolean
        Return tablaSimple.Eliminar(codigo, TextBox1.Text.Trim, TextBox2.Text.Trim, UsuCodigo, EmpCodigo)
    End Function

    ''' <summary>Shows the row; the screens with other fields show them too.</summary>
    Protected Overridable Sub Mostrar(ByVal fila As DataRow)
        TextBox1.Text = fila(0).ToString.Trim
        TextBox2.Text = fila(1).ToString.Trim
    End Sub

    Protected Overridable Sub Limpiar()
        TextBox1.Text = ""
        TextBox2.Text = ""
    End Sub

    ''' <summary>
    ''' A code and a description are required, and a new row's code must not be in use.
    ''' </summary>
    Protected Overridable Function Validar() As Boolean
        Dim b() As String = busqueda
        If TextBox1.Text.Trim = "" Then
            Mensaje("El código no puede quedar en blanco!!!")
            TextBox1.Focus()
            Return False
        End If
        If TextBox2.Text.Trim = "" Then
            Mensaje("Descripcion no puede quedar en blanco")
            TextBox2.Focus()
            Return False
        End If
        If estado = 0 AndAlso funcion.Validar_Tabla(b(2), b(0), b(3), TextBox1.Text.Trim, EmpCodigo) <> 0 Then
            Mensaje("Codigo ya existe")
            TextBox1.Focus()
            Return False
        End If
        Return True
    End Function

    Public Sub Mensaje(ByVal mensaje_desplegar As String)
        WinPopup1.WinPopupTitulo = "ElriVo Stock"
        WinPopup1.WinPopupMensaje = mensaje_desplegar
        WinPopup1.WinPopupAutoHide = True
        WinPopup1.WinPopupGosthSpeed = 25
        WinPopup1.WinPopupAutoShow = True
        WinPopup1.WinPopupGosth = True
    End Sub

    Private Sub MantenimientoTabla_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        AsignarEventos(Me)
        HabilitarBotones(True)
        Recargar(0)
    End Sub

    ''' <summary>Browsing: Grabar and Cancelar off, the rest on; editing is the opposite.</summary>
    Private Sub HabilitarBotones(ByVal navegando As Boolean)
        For Each boton As Button In {cmdNuevo, cmdModificar, cmdEliminar, cmdBuscar, cmdPrimero, cmdAnterior, cmdSiguiente, cmdUltimo}
            boton.Enabled = navegando
        Next
        cmdGrabar.Enabled = Not navegando
        cmdCancelar.Enabled = Not navegando
        TextBox1.ReadOnly = navegando OrElse estado = 2
    End Sub

    Private Sub Recargar(ByVal nuevaPosicion As Integer)
        dtCodigo = Codigos()
        Ir(nuevaPosicion)
    End Sub

    Private Sub Ir(ByVal nuevaPosicion As Integer)
        posicion = Math.Max(0, Math.Min(nuevaPosicion, dtCodigo.Rows.Count - 1))
        If dtCodigo.Rows.Count = 0 Then
            codigo = 0
            Limpiar()
        Else
            Ver(CLng(dtCodigo.Rows(posicion)(0)))
        End If
    End Sub

    Protected Sub Ver(ByVal cod As Long)
        Limpiar()
        codigo = cod
        Dim dt As DataTable = Descripcion(cod)
        If dt.Rows.Count > 0 Then Mostrar(dt.Rows(0))
    End Sub

    Private Sub cmdPrimero_Click(ByVal sender As Object, ByVal e As EventArgs) Handles cmdPrimero.Click
        Ir(0)
    End Sub

    Private Sub cmdAnterior_Click(ByVal sender As Object, ByVal e As EventArgs) Handles cmdAnterior.Click
        Ir(posicion - 1)
    End Sub

    Private Sub cmdSiguiente_Click(ByVal sender As Object, ByVal e As EventArgs) Handles cmdSiguiente.Click
        Ir(posicion + 1)
    End Sub

    Private Sub cmdUltimo_Click(ByVal sender As Object, ByVal e As EventArgs) Handles cmdUltimo.Click
        Ir(dtCodigo.Rows.Count - 1)
    End Sub

    ''' <summary>Shows the row picked; the position of the browsing moves to it.</summary>
    Private Sub cmdBuscar_Click(ByVal sender As Object, ByVal e As EventArgs) Handles cmdBuscar.Click
        Dim b() As String = busqueda
        Buscar_Tabla(b(0), b(1), b(2), b(3), b(4))
        If Val(Campo_clave_tablas) = 0 Then Exit Sub
        For i As Integer = 0 To dtCodigo.Rows.Count - 1
            If CLng(dtCodigo.Rows(i)(0)) = CLng(Campo_clave_tablas) Then posicion = i
        Next
        Ver(CLng(Campo_clave_tablas))
    End Sub

    Private Sub cmdNuevo_Click(ByVal sender As Object, ByVal e As EventArgs) Handles cmdNuevo.Click
        estado = 0
        Limpiar()
        HabilitarBotones(False)
        TextBox1.Focus()
    End Sub

    Private Sub cmdModificar_Click(ByVal sender As Object, ByVal e As EventArgs) Handles cmdModificar.Click
        If codigo = 0 Then Exit Sub
        estado = 2
        HabilitarBotones(False)
        TextBox2.Focus()
    End Sub

    Private Sub cmdCancelar_Click(ByVal sender As Object, ByVal e As EventArgs) Handles cmdCancelar.Click
        estado = 1
        HabilitarBotones(True)
        Ir(posicion)
    End Sub

    ''' <summary>A new row is shown last; a changed one stays where it was.</summary>
    Private Sub cmdGrabar_Click(ByVal sender As Object, ByVal e As EventArgs) Handles cmdGrabar.Click
        If Not Validar() Then Exit Sub
        If estado = 0 Then
            If Not Insertar() Then
                Mensaje("El registro no se ha guardado")
                Exit Sub
            End If
            Mensaje("Registro guardado correctamente")
            posicion = Integer.MaxValue
        Else
            If Not Modificar() Then
                Mensaje("Registro no se ha modificado")
                Exit Sub
            End If
            Mensaje("Registro Modificado")
        End If
        estado = 1
        HabilitarBotones(True)
        Recargar(posicion)
    End Sub

    Private Sub cmdEliminar_Click(ByVal sender As Object, ByVal e As EventArgs) Handles cmdEliminar.Click
        If codigo = 0 Then Exit Sub
        Dim msg As New frmMensaje
        msg.lblMensaje.Text = "Esta seguro de eliminar?"
        msg.ShowDialog()
        If msg.DialogResult = DialogResult.Yes Then
            If Eliminar() Then
                Mensaje("Registro Eliminado")
                Recargar(posicion)
            Else
                Mensaje("Registro no fue Eliminado")
            End If
        End If
        msg.Dispose()
    End Sub

    ''' <summary>Enter moves on to the next field.</summary>
    Private Sub MantenimientoTabla_KeyPress(ByVal sender As Object, ByVal e As KeyPressEventArgs) Handles Me.KeyPress
        If e.KeyChar = ChrW(13) AndAlso Not TypeOf ActiveControl Is Button Then
            SelectNextControl(ActiveControl, True, True, True, True)
            e.Handled = True
        End If
    End Sub

End Class
End Namespace

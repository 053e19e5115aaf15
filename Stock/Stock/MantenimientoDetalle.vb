Namespace Stock
''' <summary>
''' The program's screen of the lines that a record (a customer, a product) has in a table, as on
''' the ClientesFichas screen: the records that have lines are browsed with
''' Primero/Anterior/Siguiente/Ultimo, and any other is found with Buscar or typed by its number
''' ('*' searches); its lines are in the grid. Nuevo clears the line's fields, Modificar takes the
''' line picked in the grid into them, and Grabar saves it; Quitar deletes the line picked and
''' Eliminar all the record's lines. Each screen on it gives its data class's calls and its line's
''' fields.
''' </summary>
Partial Public Class MantenimientoDetalle
    ''' <summary>The codes of the records that have lines, in the order browsed.</summary>
    Private dtMaestros As New DataTable
    Private posicion As Integer
    ''' <summary>The lines of the record shown.</summary>
    Protected lineas As New DataTable
    ''' <summary>The line that Modificar took into the fields, or the one Quitar deletes.</summary>
    Protected filaActual As DataRow
    ''' <summary>0 while a new line is entered, 2 while the line taken by Modificar is changed.</summary>
    Protected estadoLinea As Integer
    ''' <summary>The record's table, its description, code and number columns, and the search's title.</summary>
    Protected maestro() As String

    Protected Overridable Function Maestros() As DataTable
        Return New DataTable
    End Function

    Protected Overridable Function DatosLineas() As DataTable
        Return New DataTable
    End Function

    Protected Overridable Sub MostrarLinea(ByVal fila As DataRow)
    End Sub

    Protected Overridable Sub LimpiarLinea()
    End Sub

    Protected Overridable Function GrabarLinea() As Boolean
        Return False
    End Function

    Protected Overridable Function BorrarLinea() As Boolean
        Return False
    End Function

    Protected Overridable Function BorrarTodo() As Boolean
        Return False
    End Function

    ''' <summary>Whether the grid shows the column; the codes it does not.</summary>
    Protected Overridable Function Visible(ByVal columna As String) As Boolean
        Return Not columna.StartsWith("COD")
    End Function

    ''' <summary>The internal code of the record shown; 0 when none.</summary>
    Protected ReadOnly Property Codigo() As Long
        Get
            Return CLng(Val(TextBox1.Tag))
        End Get
    End Property

    Public Sub Mensaje(ByVal mensaje_desplegar As String)
        WinPopup1.WinPopupTitulo = "ElriVo Stock"
        WinPopup1.WinPopupMensaje = mensaje_desplegar
        WinPopup1.WinPopupAutoHide = True
        WinPopup1.WinPopupGosthSpeed = 25
        WinPopup1.WinPopupAutoShow = True
        WinPopup1.WinPopupGosth = True
    End Sub

    Private Sub MantenimientoDetalle_Load(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Load
        AsignarEventos(Me)
        Recargar(0)
    End Sub

    Private Sub Recargar(ByVal nuevaPosicion As Integer)
        dtMaestros = Maestros()
        posicion = Math.Max(0, Math.Min(nuevaPosicion, dtMaestros.Rows.Count - 1))
        Ver(If(dtMaestros.Rows.Count = 0, 0, CLng(dtMaestros.Rows(posicion)(0))))
    End Sub

    ''' <summary>Shows the record of that code and its lines.</summary>
    Protected Sub Ver(ByVal cod As Long)
        TextBox1.Tag = cod
        TextBox1.Text = If(cod = 0, "", funcion.Descripcion_Tabla(maestro(3), maestro(0), maestro(2), cod, EmpCodigo))
        Label2.Text = If(cod = 0, "", funcion.Descripcion_Tabla(maestro(1), maestro(0), maestro(2), cod, EmpCodigo))
        lineas = If(cod = 0, New DataTable, DatosLineas())
        dgdatos.DataSource = lineas
        For Each columna As DataGridViewColumn In dgdatos.Columns
            columna.Visible = Visible(columna.Name.ToUpper)
        Next
        NuevaLinea()
    End Sub

    Private Sub NuevaLinea()
        estadoLinea = 0
        filaActual = Nothing
        LimpiarLinea()
    End Sub

    ''' <summary>The line picked in the grid; Nothing when there is none.</summary>
    Private Function LineaElegida() As DataRow
        If dgdatos.CurrentRow Is Nothing OrElse dgdatos.CurrentRow.Index >= lineas.Rows.Count Then Return Nothing
        Return lineas.Rows(dgdatos.CurrentRow.Index)
    End Function

    Private Sub Ir(ByVal nuevaPosicion As Integer)
        If dtMaestros.Rows.Count = 0 Then Exit Sub
        posicion = Math.Max(0, Math.Min(nuevaPosicion, dtMaestros.Rows.Count - 1))
        Ver(CLng(dtMaestros.Rows(posicion)(0)))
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
        Ir(dtMaestros.Rows.Count - 1)
    End Sub

    Private Sub cmdBuscar_Click(ByVal sender As Object, ByVal e As EventArgs) Handles cmdBuscar.Click
        Buscar_Tabla(maestro(0), maestro(1), maestro(2), maestro(3), maestro(4))
        If Val(Campo_clave_tablas) <> 0 Then Ver(CLng(Campo_clave_tablas))
    End Sub

    Private Sub TextBox1_KeyPress(ByVal sender As Object, ByVal e As KeyPressEventArgs) Handles TextBox1.KeyPress
        If e.KeyChar = "*"c Then
            e.Handled = True
            cmdBuscar.PerformClick()
        End If
    End Sub

    ''' <summary>A number that is not in the table leaves no record shown.</summary>
    Private Sub TextBox1_Validated(ByVal sender As Object, ByVal e As EventArgs) Handles TextBox1.Validated
        If TextBox1.Text.Trim = "" Then Exit Sub
        Dim cod As Long = funcion.Validar_Tabla(maestro(2), maestro(0), maestro(3), TextBox1.Text.Trim, EmpCodigo)
        If cod <> Codigo Then Ver(cod)
        If cod = 0 Then Mensaje("Codigo no existe...Verifique!!!")
    End Sub

    Private Sub cmdNuevo_Click(ByVal sender As Object, ByVal e As EventArgs) Handles cmdNuevo.Click
        NuevaLinea()
    End Sub

    Private Sub cmdModificar_Click(ByVal sender As Object, ByVal e As EventArgs) Handles cmdModificar.Click
        filaActual = LineaElegida()
        If filaActual Is Nothing Then
            Mensaje("Seleccione una Linea!")
            Exit Sub
        End If
        estadoLinea = 2
        MostrarLinea(filaActual)
    End Sub

    ''' <summary>The lines are read again, so the grid shows what was saved.</summary>
    Private Sub cmdGrabar_Click(ByVal sender As Object, ByVal e As EventArgs) Handles cmdGrabar.Click
        If Codigo = 0 Then
            Mensaje("Ingrese " & Label1.Text)
            TextBox1.Focus()
            Exit Sub
        End If
        If Not GrabarLinea() Then Exit Sub
        Mensaje(If(estadoLinea = 2, "Registro Modificado", "Registro guardado correctamente"))
        Refrescar()
    End Sub

    Private Sub cmdQuitar_Click(ByVal sender As Object, ByVal e As EventArgs) Handles cmdQuitar.Click
        filaActual = LineaElegida()
        If filaActual Is Nothing Then
            Mensaje("Seleccione una Linea!")
            Exit Sub
        End If
        If Confirmar("Esta seguro de eliminar este registro?") Then
            Mensaje(If(BorrarLinea(), "Registro Eliminado", "Registro no fue Eliminado"))
            Refrescar()
        End If
    End Sub

    Private Sub cmdEliminar_Click(ByVal sender As Object, ByVal e As EventArgs) Handles cmdEliminar.Click
        If lineas.Rows.Count = 0 Then Exit Sub
        If Confirmar("Esta seguro de eliminar Todo/s lo/s registro/s?") Then
            Mensaje(If(BorrarTodo(), "Registros Eliminados", "Registro no fue Eliminado"))
            Refrescar()
        End If
    End Sub

    ''' <summary>The record shown stays; the list of the records that have lines is read again.</summary>
    Private Sub Refrescar()
        Dim cod As Long = Codigo
        dtMaestros = Maestros()
        For i As Integer = 0 To dtMaestros.Rows.Count - 1
            If CLng(dtMaestros.Rows(i)(0)) = cod Then posicion = i
        Next
        Ver(cod)
    End Sub

    Private Function Confirmar(ByVal pregunta As String) As Boolean
        Using msg As New frmMensaje
            msg.lblMensaje.Text = pregunta
            Return msg.ShowDialog() = DialogResult.Yes
        End Using
    End Function

End Class
End Namespace

' Lets the user choose a room, a room type and a product from the keyboard. Each of the three text
' boxes checks every keystroke against StringCadena. On an asterisk, the box runs Buscar_Tabla and
' reads the chosen key back from Campo_clave_tablas. The key goes into the box's Tag, while Text
' and a companion label get values that funcion.Descripcion_Tabla fetches for that key and
' EmpCodigo. Loading the form calls Limpiar, so the room and room-type fields start empty with a
' zero Tag.
Namespace Stock
Partial Public Class HabitacionFrigobar

    Private dtCodigo As DataTable
    Private dtDescripcion As DataTable

    Private Sub txtHabitacion_TextChanged(sender As Object, e As EventArgs) Handles txtHabitacion.TextChanged

    End Sub

    Private Sub txtHabitacion_Validated(sender As Object, e As EventArgs) Handles txtHabitacion.Validated

    End Sub

    ''' <summary>
    ''' A typed character is kept only if StringCadena contains it. Otherwise KeyAscii becomes 0 and
    ''' e.Handled swallows the key. Enter (13) moves focus to the room-type box, and an asterisk
    ''' (42) opens a lookup over HABITACION instead of typing.
    ''' </summary>
    Private Sub txtHabitacion_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtHabitacion.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If InStr(StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else
            If KeyAscii = 13 Then
                txtTipoHabitacion.Focus()
            End If
            If KeyAscii = 42 Then
                Buscar_Tabla("HABITACION", "DESHABITACION", "CODHABITACION", "CODHABITACION", "Buscar  Habitación", "", "", "", "", "", "", "", "", "", "", "", "")
                ' After Buscar_Tabla, a nonzero Campo_clave_tablas is taken as the picked key.
                ' Zero leaves the box and label as they were.
                If Campo_clave_tablas <> 0 Then
                    txtHabitacion.Tag = Campo_clave_tablas
                    ' The Tag keeps the key, the Text shows the room number, and the label shows
                    ' the description.
                    txtHabitacion.Text = funcion.Descripcion_Tabla("NUMHABITACION", "HABITACION", "CODHABITACION", Campo_clave_tablas, EmpCodigo)
                    lblDesHabitacion.Text = funcion.Descripcion_Tabla("DESHABITACION", "HABITACION", "CODHABITACION", Campo_clave_tablas, EmpCodigo)
                End If
                ' Zeroing here keeps the asterisk itself out of the box, whether or not a row was
                ' picked.
                KeyAscii = 0
            End If
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub HabitacionFrigobar_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Call Limpiar()
    End Sub

#Region "Limpiar"
    ''' <summary>
    ''' Texts go back to empty and Tags to 0, so no room or room type is selected.
    ''' </summary>
    Private Sub Limpiar()
        lblDesHabitacion.Text = ""
        txtHabitacion.Text = ""
        txtHabitacion.Tag = 0
        lblTipoHabitacion.Text = ""
        txtTipoHabitacion.Text = ""
        txtTipoHabitacion.Tag = 0
    End Sub
#End Region

    Private Sub Texto()
        dtCodigo = New DataTable("CODIGO")
        dtDescripcion = New DataTable("DESCRIPCION")

        lblHabitacion.Text = "Habitación"
    End Sub

    Private Sub txtTipoHabitacion_TextChanged(sender As Object, e As EventArgs) Handles txtTipoHabitacion.TextChanged

    End Sub

    Private Sub txtTipoHabitacion_Validated(sender As Object, e As EventArgs) Handles txtTipoHabitacion.Validated

    End Sub

    ''' <summary>
    ''' Uses the same filter and asterisk lookup as the room box, over TIPOHABITACION. Here Enter is
    ''' accepted but triggers nothing further.
    ''' </summary>
    Private Sub txtTipoHabitacion_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtTipoHabitacion.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If InStr(StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else
            If KeyAscii = 13 Then
            End If

            If KeyAscii = 42 Then
                Buscar_Tabla("TIPOHABITACION", "DESTIPOHABITACION", "CODTIPOHABITACION", "CODTIPOHABITACION", "Buscar Tipo Habitación", "", "", "", "", "", "", "", "", "", "", "", "")
                If Campo_clave_tablas <> 0 Then
                    txtTipoHabitacion.Tag = Campo_clave_tablas
                    ' The box shows the type's number, and the label shows its description.
                    txtTipoHabitacion.Text = funcion.Descripcion_Tabla("NUMTIPOHABITACION", "TIPOHABITACION", "CODTIPOHABITACION", Campo_clave_tablas, EmpCodigo)
                    lblTipoHabitacion.Text = funcion.Descripcion_Tabla("DESTIPOHABITACION", "TIPOHABITACION", "CODTIPOHABITACION", Campo_clave_tablas, EmpCodigo)
                End If
                KeyAscii = 0
            End If
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TextBox1_TextChanged(sender As Object, e As EventArgs) Handles txtProducto.TextChanged

    End Sub

    ''' <summary>
    ''' Uses the same filter and lookup pattern, over PRODUCTOS.
    ''' </summary>
    Private Sub TextBox1_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtProducto.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If InStr(StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else
            If KeyAscii = 13 Then
                txtProducto.Focus()
            End If
            If KeyAscii = 42 Then
                Buscar_Tabla("PRODUCTOS", "DESPRODUCTO", "CODPRODUCTO", "CODPRODUCTO", "Buscar Producto", "", "", "", "", "", "", "", "", "", "", "", "")
                If Campo_clave_tablas <> 0 Then
                    txtProducto.Tag = Campo_clave_tablas
                    ' Text shows the bar code (CODIGOBARRA) rather than the key. CODPRODUCTO stays
                    ' only in Tag, so code that needs the product key must read Tag.
                    txtProducto.Text = funcion.Descripcion_Tabla("CODIGOBARRA", "PRODUCTOS", "CODPRODUCTO", Campo_clave_tablas, EmpCodigo)
                    lblDesproducto.Text = funcion.Descripcion_Tabla("DESPRODUCTO", "PRODUCTOS", "CODPRODUCTO", Campo_clave_tablas, EmpCodigo)
                End If
                KeyAscii = 0
            End If
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub
End Class
End Namespace

' Filters keystrokes in the branch fields, resolves typed branch numbers into codes kept in each
' text box's Tag, and shows or hides FlatComboBox2 to follow FlatCheckBox2.
Imports System.Windows.Forms
Namespace Stock
Partial Public Class StockValorizadoParaExportar
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Keys absent from StringCadena are swallowed. Enter moves focus to Fecha2 and still reaches
    ''' the box. Asterisk opens the branch lookup and is itself swallowed.
    ''' </summary>
    Private Sub tb_h_sucpertenece_KeyPress(ByVal sender As Object, ByVal e As KeyPressEventArgs) Handles tb_h_sucpertenece.KeyPress
        Dim Tecla As Int16
        Tecla = Asc(e.KeyChar)
        If InStr(StringCadena, Chr(Tecla)) = 0 Then
            Tecla = 0
        Else
            If Tecla = 13 Then Fecha2.Focus()
            If Tecla = 42 Then
                Buscar_Tabla("SUCURSAL", "DESSUCURSAL", "CODSUCURSAL", "NUMSUCURSAL", "Buscar Sucursal")
                ' The lookup returns "0" when nothing was chosen, so the box and label keep their
                ' previous values.
                If Campo_clave_tablas <> "0" Then
                    tb_h_sucpertenece.Tag = Campo_clave_tablas
                    tb_h_sucpertenece.Text = Campo_numero_tablas
                    lbl_h_sucpertenece.Text = Campo_descripcion_tablas
                End If
                Tecla = 0
            End If
        End If
        ' Tecla is reset to 0 to mark every key the box should not receive.
        If Tecla = 0 Then e.Handled = True
    End Sub
    Private Sub tb_d_sucpertenece_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles tb_d_sucpertenece.Validated
        Mensaje(funcion.descripcion_rango(tb_d_sucpertenece, lbl_d_sucpertenece, "NUMSUCURSAL", "SUCURSAL", "DESSUCURSAL", EmpCodigo))
        ' The code is stored only when the range check left a description in the label; otherwise
        ' Tag keeps whatever it held before.
        If lbl_d_sucpertenece.Text.Trim <> "" Then tb_d_sucpertenece.Tag = funcion.Descripcion_Tabla("CODSUCURSAL", "SUCURSAL", "NUMSUCURSAL", tb_d_sucpertenece.Text.Trim, EmpCodigo)
    End Sub

    Private Sub tb_h_sucpertenece_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles tb_h_sucpertenece.Validated
        Mensaje(funcion.descripcion_rango(tb_h_sucpertenece, lbl_h_sucpertenece, "NUMSUCURSAL", "SUCURSAL", "DESSUCURSAL", EmpCodigo))
        If lbl_h_sucpertenece.Text.Trim <> "" Then tb_h_sucpertenece.Tag = funcion.Descripcion_Tabla("CODSUCURSAL", "SUCURSAL", "NUMSUCURSAL", tb_h_sucpertenece.Text.Trim, EmpCodigo)
    End Sub

    Private Sub FlatCheckBox1_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles FlatCheckBox1.CheckedChanged

    End Sub

    Private Sub FlatCheckBox2_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles FlatCheckBox2.CheckedChanged
        ' The combo box is visible exactly while the check box is ticked.
        If FlatCheckBox2.Checked Then FlatComboBox2.Visible = True Else FlatComboBox2.Visible = False
    End Sub
End Class
End Namespace

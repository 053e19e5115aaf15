' Handles keyboard input and validation for the pair of branch fields, "d" and "h", on this form.
' Each text box shows a branch number while its Tag holds the branch code. The matching label
' holds the description. Keystrokes are filtered, and '*' opens a lookup that fills all three.
' Validation refills the label and Tag from the SUCURSAL table.
Option Strict Off
Option Explicit On
Imports VB = Microsoft.VisualBasic
Namespace Stock
Partial Public Class StockValorizadoCopia
	Inherits System.Windows.Forms.Form

    Private Sub tb_h_sucpertenece_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles tb_h_sucpertenece.KeyPress

        Dim KeyAscii As Short = Asc(e.KeyChar)

        ' Any character missing from StringCadena is dropped, so Enter (13) and '*' (42) reach the
        ' branches below only if StringCadena contains them.
        If InStr(StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else

            If KeyAscii = 13 Then
                Fecha2.Focus()
            End If

            If KeyAscii = 42 Then
                ' Browses SUCURSAL by DESSUCURSAL, returning the chosen row through the shared
                ' Campo_*_tablas values.
                Buscar_Tabla("SUCURSAL", "DESSUCURSAL", "CODSUCURSAL", "NUMSUCURSAL", "Buscar Sucursal", "", "", "", "", "", "", "", "", "", "", "", "")
                ' A key of "0" leaves all three controls unchanged.
                If Campo_clave_tablas <> "0" Then
                    tb_h_sucpertenece.Tag = Campo_clave_tablas
                    tb_h_sucpertenece.Text = Campo_numero_tablas
                    lbl_h_sucpertenece.Text = Campo_descripcion_tablas

                End If
                ' Zeroing stops the '*' from being typed into the box.
                KeyAscii = 0
            End If

        End If

        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub tb_d_sucpertenece_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles tb_d_sucpertenece.Validated
        ' Fills the label from the typed number and passes descripcion_rango's result to Mensaje.
        Mensaje(funcion.descripcion_rango(tb_d_sucpertenece, lbl_d_sucpertenece, "NUMSUCURSAL", "SUCURSAL", "DESSUCURSAL", EmpCodigo), Nothing)
        ' An empty label leaves the previous Tag in place.
        If lbl_d_sucpertenece.Text.Trim <> "" Then
            tb_d_sucpertenece.Tag = funcion.Descripcion_Tabla("CODSUCURSAL", "SUCURSAL", "NUMSUCURSAL", tb_d_sucpertenece.Text.Trim(), EmpCodigo)
        End If

    End Sub

    Private Sub tb_h_sucpertenece_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles tb_h_sucpertenece.Validated

        Mensaje(funcion.descripcion_rango(tb_h_sucpertenece, lbl_h_sucpertenece, "NUMSUCURSAL", "SUCURSAL", "DESSUCURSAL", EmpCodigo), Nothing)

        If lbl_h_sucpertenece.Text.Trim <> "" Then
            tb_h_sucpertenece.Tag = funcion.Descripcion_Tabla("CODSUCURSAL", "SUCURSAL", "NUMSUCURSAL", tb_h_sucpertenece.Text.Trim(), EmpCodigo)
        End If

    End Sub

    Private Sub FlatCheckBox1_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles FlatCheckBox1.CheckedChanged

    End Sub

    Private Sub FlatCheckBox2_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles FlatCheckBox2.CheckedChanged
        ' The combo box is shown only while the checkbox is checked.
        If FlatCheckBox2.Checked = True Then
            FlatComboBox2.Visible = True
        Else
            FlatComboBox2.Visible = False
        End If
    End Sub


End Class
End Namespace

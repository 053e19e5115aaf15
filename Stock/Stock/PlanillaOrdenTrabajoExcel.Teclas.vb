' Handles part of the work order sheet form: loading a description record by the number in
' TextBox3, keyboard behaviour of three text boxes, and hover swapping of button images.
' AsignarDataBindsBuscar binds year, month and date range fields to the table returned for that
' number, then calls CargarDetalle. KeyPress handlers drop any character missing from
' StringCadena. KeyDown handlers let Up and Down cycle focus through the text boxes. MouseMove and
' MouseLeave handlers show one image of each Volcar and Borrar pair at a time.
Option Strict Off
Option Explicit On
Imports System.Data

Imports Microsoft.Office.Interop

Namespace Stock
Partial Public Class PlanillaOrdenTrabajoExcel
    Inherits System.Windows.Forms.Form

    Private Sub AsignarDataBindsBuscar()

        Call LimpiarDatabinds()

        dtDescripcion.Rows.Clear()
        ' The returned table must contain the columns ANHO, MES, fechacomprobantesdesde and
        ' fechacomprobanteshasta, or adding the bindings below fails with an ArgumentException.
        dtDescripcion = ImportarExtractoCuenta.DsRecorrerDescripcion(Val(TextBox3.Text))

        TextBox2.DataBindings.Add(New Windows.Forms.Binding("Text", dtDescripcion, "ANHO"))
        TextBox1.DataBindings.Add(New Windows.Forms.Binding("Text", dtDescripcion, "MES"))
        Fecha1.DataBindings.Add(New Windows.Forms.Binding("Text", dtDescripcion, "fechacomprobantesdesde"))
        Fecha2.DataBindings.Add(New Windows.Forms.Binding("Text", dtDescripcion, "fechacomprobanteshasta"))

        Call LimpiarDatabinds()
        Call CargarDetalle()

    End Sub

    Private Sub TextBox1_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox1.KeyPress
        Dim Keyascii As Short = Asc(e.KeyChar)
        ' InStr returns 0 when the typed character is not in StringCadena, so that key is
        ' suppressed through e.Handled.
        If InStr(StringCadena, Chr(Keyascii)) = 0 Then
            Keyascii = 0
        Else
            ' Enter moves focus on but is not suppressed, since Keyascii keeps its value of 13.
            If Keyascii = 13 Then
                TextBox2.Focus()
            End If
            ' An asterisk opens the bank lookup. A nonzero returned key is stored in Tag and its
            ' number in Text, and the asterisk itself is never inserted.
            If Keyascii = 42 And Not TextBox1.ReadOnly Then
                Call Buscar_Tabla("BANCO", "DESBANCO", "CODBANCO", "NUMBANCO", "Buscar Banco", "", "", "", "", "", "", "", "", "", "", "", "")
                If Campo_clave_tablas <> 0 Then
                    TextBox1.Tag = Campo_clave_tablas
                    TextBox1.Text = Campo_numero_tablas
                End If
                Keyascii = 0
            End If
        End If
        If Keyascii = 0 Then
            e.Handled = True
        End If
    End Sub


    Private Sub TextBox2_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox2.KeyPress
        Dim Keyascii As Short = Asc(e.KeyChar)
        If InStr(StringCadena, Chr(Keyascii)) = 0 Then
            Keyascii = 0
        Else
            If Keyascii = 13 Then
                LinkLabel1.Focus()
            End If
        End If
        If Keyascii = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TextBox1_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox1.KeyDown

        ' Down goes TextBox1, then TextBox2, then TextBox3, and back to TextBox1. Up walks the
        ' same ring backwards. Setting Handled keeps the key from reaching the box.
        Select Case e.KeyCode
            Case Keys.Up
                TextBox3.Focus()
                e.Handled = True
            Case Keys.Down
                TextBox2.Focus()
                e.Handled = True
        End Select

    End Sub

    Private Sub TextBox2_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox2.KeyDown

        Select Case e.KeyCode
            Case Keys.Up
                TextBox1.Focus()
                e.Handled = True
            Case Keys.Down
                TextBox3.Focus()
                e.Handled = True
        End Select

    End Sub

    Private Sub TextBox3_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox3.KeyDown

        Select Case e.KeyCode
            Case Keys.Up
                TextBox2.Focus()
                e.Handled = True
            Case Keys.Down
                TextBox1.Focus()
                e.Handled = True
        End Select

    End Sub


    ''' <summary>
    ''' Volcar2 takes over when the pointer enters, and its MouseLeave restores Volcar1. Borrar1 and
    ''' Borrar2 work the same way.
    ''' </summary>
    Private Sub Volcar1_MouseMove(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Volcar1.MouseMove
        Volcar1.Visible = False
        Volcar2.Visible = True
    End Sub

    Private Sub Volcar2_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles Volcar2.MouseLeave
        Volcar1.Visible = True
        Volcar2.Visible = False
    End Sub

    Private Sub Borrar1_MouseMove(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Borrar1.MouseMove
        Borrar1.Visible = False
        Borrar2.Visible = True
    End Sub

    Private Sub Borrar2_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles Borrar2.MouseLeave
        Borrar1.Visible = True
        Borrar2.Visible = False
    End Sub

    Private Sub dgdetalle_MouseHover(ByVal sender As Object, ByVal e As System.EventArgs) Handles dgdetalle.MouseHover


    End Sub


End Class
End Namespace

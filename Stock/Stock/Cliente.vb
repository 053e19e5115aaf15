' Filters and routes keyboard input for two fields on a customer form: an email box and a
' house-number box. In each field, KeyDown moves focus between neighbouring text boxes with the Up
' and Down arrows. KeyPress rejects any character missing from an allowed set (StringCadena for
' email, NumCadena for the number), and Enter moves focus forward. Once focus has left the email
' box, Validated checks the address with sentFuncion.IsValidEmail and, if it fails, clears the box
' and returns focus to it.
Imports System.Data.SqlClient
Imports BD.Conexion

Namespace stock
Partial Public Class Cliente
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Used only by the email check in txtEmailSet_Validated.
    ''' </summary>
    Dim sentFuncion As Funcion.Funcion

    ''' <summary>
    ''' These boxes are focus targets for arrow-key and Enter navigation from the email field.
    ''' </summary>
    Friend WithEvents txtEmail2 As System.Windows.Forms.TextBox
    Friend WithEvents txtEmailSet As System.Windows.Forms.TextBox
    Friend WithEvents TextBox6 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox12 As System.Windows.Forms.TextBox
    '------------------------------------------------------------------------
    Private Sub txtEmailSet_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtEmailSet.KeyDown
        '------------------------------------------------------------------------
        Select Case e.KeyCode

            Case Keys.Up

                txtEmail2.Focus()

            Case Keys.Down

                TextBox12.Focus()

        End Select
    End Sub
    '------------------------------------------------------------------------
    Private Sub txtEmailSet_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtEmailSet.KeyPress
        '------------------------------------------------------------------------
        Dim tecla As Short
        ' Asc gives the character code, for example 13 for Enter, so the code can be compared
        ' directly below.
        tecla = Asc(e.KeyChar)
        '------------------------------------------------------------------------
        If InStr(StringCadena, Chr(tecla)) = 0 Then
            ' Zero marks the character as rejected. Enter reaches the focus move only if
            ' StringCadena contains Chr(13).
            tecla = 0
        Else
            If tecla = 13 Then
                TextBox12.Focus()
            End If
        End If
        '------------------------------------------------------------------------
        If tecla = 0 Then
            ' Handled = True stops the TextBox from inserting the rejected character.
            e.Handled = True
        End If
        '------------------------------------------------------------------------
    End Sub
    '------------------------------------------------------------------------
    Private Sub txtEmailSet_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtEmailSet.Validated
        '------------------------------------------------------------------------

        If txtEmailSet.Text.Trim <> "" Then

            ' Blank or whitespace-only text skips the check, so the email field may be left empty.
            If Not sentFuncion.IsValidEmail(txtEmailSet.Text.Trim) Then
                Mensaje("Ingrese una dirección de correo válida")
                ' Clearing before refocusing throws away the invalid address rather than leaving
                ' it for correction.
                txtEmailSet.Text = ""
                txtEmailSet.Focus()
            End If

        End If


    End Sub
    '------------------------------------------------------------------------
    Private Sub txtNroCasa_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles txtNroCasa.KeyDown
        '------------------------------------------------------------------------
        Select Case e.KeyCode

            ' Up goes back to TextBox6 and Down goes forward to TextBox27, the same target Enter
            ' uses.
            Case Keys.Up

                TextBox6.Focus()

            Case Keys.Down

                TextBox27.Focus()

        End Select
    End Sub
    '------------------------------------------------------------------------
    Private Sub txtNroCasa_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles txtNroCasa.KeyPress
        '------------------------------------------------------------------------
        'PERMITE INGRESAR SOLO NUMEROS
        Dim tecla As Short
        ' For example, typing "a" gives 97; if NumCadena lacks "a", tecla becomes 0 and the key is
        ' swallowed.
        tecla = Asc(e.KeyChar)
        '------------------------------------------------------------------------
        If InStr(NumCadena, Chr(tecla)) = 0 Then
            ' As with the email field, Enter is kept and moves on to TextBox27 only if
            ' NumCadena contains Chr(13).
            tecla = 0
        Else
            If tecla = 13 Then
                TextBox27.Focus()
            End If
        End If
        '------------------------------------------------------------------------
        If tecla = 0 Then
            e.Handled = True
        End If
        '------------------------------------------------------------------------
    End Sub
    '------------------------------------------------------------------------
End Class
End Namespace

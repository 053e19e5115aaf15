' Lets the user enter twelve quantity values for a branch and a year, then saves them through
' SentVentas as a new record or as a change to an existing one. On load the form clears its
' fields, sets the decimal places and button captions, and enables the browse buttons. Nuevo
' clears the fields and switches to edit mode, where only Grabar and Cancelar are enabled.
' Pressing Enter moves focus from the branch box to the year box, and through the twelve value
' boxes in order to the save button. Grabar checks that a branch and a year are present, inserts
' or modifies depending on the save button's caption, and then resets the form.
Imports Funcion.Funcion


Namespace Stock
Partial Public Class ComparativoAnualMensual

    ''' <summary>
    ''' Set back to True after each successful save in Grabar.
    ''' </summary>
    Private CargarDatos As Boolean = True
    Dim sentFuncion As New Funcion.Funcion
    Dim dtCodigo As Microsoft.Office.Interop.Excel.DataTable
    Dim dtDescripcion As Microsoft.Office.Interop.Excel.DataTable
    ''' <summary>
    ''' Data-access object that Grabar uses for both the insert call and the modify call, kept for
    ''' the life of the form.
    ''' </summary>
    Dim SentVentas As New SentComparativoVentas.ComparativoVentas

    ''' <summary>
    ''' The fields are cleared here before Principal.AsignarEventos receives the form, and they are
    ''' cleared again in Load.
    ''' </summary>
    Sub New()

        ' Llamada necesaria para el diseñador.
        InitializeComponent()

        ' Agregue cualquier inicialización después de la llamada a InitializeComponent().
        Limpiar()
        Principal.AsignarEventos(Me)
    End Sub

    Friend WithEvents Tool1 As ToolTip

    ''' <summary>
    ''' Browse mode: every command except Cancelar is enabled, including Grabar.
    ''' </summary>
    Private Sub HabilitarBotones()
        cmdNuevo.Enabled = True
        cmdModificar.Enabled = True
        cmdGrabar.Enabled = True
        cmdCancelar.Enabled = False
        cmdEliminar.Enabled = True
        cmdPrimero.Enabled = True
        cmdAnterior.Enabled = True
        cmdSiguiente.Enabled = True
        cmdUltimo.Enabled = True
    End Sub
    ''' <summary>
    ''' Edit mode: only Grabar and Cancelar stay enabled, so the user cannot navigate, delete or
    ''' start another record while a record is being entered.
    ''' </summary>
    Private Sub DeshabilitarBotones()
        cmdNuevo.Enabled = False
        cmdModificar.Enabled = False
        cmdGrabar.Enabled = True
        cmdCancelar.Enabled = True
        cmdEliminar.Enabled = False
        cmdPrimero.Enabled = False
        cmdAnterior.Enabled = False
        cmdSiguiente.Enabled = False
        cmdUltimo.Enabled = False
    End Sub

    ''' <summary>
    ''' Resets the branch and year Tags to 0 and empties all fourteen text boxes, but leaves the
    ''' captions and decimal settings as they are.
    ''' </summary>
    Private Sub Limpiar()
        TextBox1.Tag = 0
        TextBox1.Text = ""
        TextBox2.Tag = 0
        TextBox2.Text = ""
        TxtMoneda1.Text = ""
        TxtMoneda2.Text = ""
        TxtMoneda3.Text = ""
        TxtMoneda4.Text = ""
        TxtMoneda5.Text = ""
        TxtMoneda6.Text = ""
        TxtMoneda7.Text = ""
        TxtMoneda8.Text = ""
        TxtMoneda9.Text = ""
        TxtMoneda10.Text = ""
        TxtMoneda11.Text = ""
        TxtMoneda12.Text = ""
    End Sub

    ''' <summary>
    ''' Does the same clearing as Limpiar, then sets the decimal places and the button captions
    ''' once; Load calls it after Limpiar.
    ''' </summary>
    Private Sub Texto()
        TextBox1.Tag = 0
        TextBox1.Text = ""
        TextBox2.Tag = 0
        TextBox2.Text = ""
        TxtMoneda1.Text = ""
        TxtMoneda2.Text = ""
        TxtMoneda3.Text = ""
        TxtMoneda4.Text = ""
        TxtMoneda5.Text = ""
        TxtMoneda6.Text = ""
        TxtMoneda7.Text = ""
        TxtMoneda8.Text = ""
        TxtMoneda9.Text = ""
        TxtMoneda10.Text = ""
        TxtMoneda11.Text = ""
        TxtMoneda12.Text = ""

        ' Every value box uses the quantity precision from Principal, not a currency precision.
        TxtMoneda1.TxtMonedaDecimales = Principal.CANDECIMALESCANTIDAD
        TxtMoneda2.TxtMonedaDecimales = Principal.CANDECIMALESCANTIDAD
        TxtMoneda3.TxtMonedaDecimales = Principal.CANDECIMALESCANTIDAD
        TxtMoneda4.TxtMonedaDecimales = Principal.CANDECIMALESCANTIDAD
        TxtMoneda5.TxtMonedaDecimales = Principal.CANDECIMALESCANTIDAD
        TxtMoneda6.TxtMonedaDecimales = Principal.CANDECIMALESCANTIDAD
        TxtMoneda7.TxtMonedaDecimales = Principal.CANDECIMALESCANTIDAD
        TxtMoneda8.TxtMonedaDecimales = Principal.CANDECIMALESCANTIDAD
        TxtMoneda9.TxtMonedaDecimales = Principal.CANDECIMALESCANTIDAD
        TxtMoneda10.TxtMonedaDecimales = Principal.CANDECIMALESCANTIDAD
        TxtMoneda11.TxtMonedaDecimales = Principal.CANDECIMALESCANTIDAD
        TxtMoneda12.TxtMonedaDecimales = Principal.CANDECIMALESCANTIDAD


        ' Grabar compares cmdGrabar.Text with "&Grabar" to choose an insert, so setting this
        ' caption puts the form in insert mode.
        cmdNuevo.Text = "&Nuevo"
        cmdModificar.Text = "&Modificar"
        cmdGrabar.Text = "&Grabar"
        cmdCancelar.Text = "&Cancelar"
        cmdEliminar.Text = "&Eliminar"
        cmdPrimero.Text = "&Primero"
        cmdAnterior.Text = "&Anterior"
        cmdSiguiente.Text = "&Siguiente"
        cmdUltimo.Text = "&Ultimo"

        ' Only users at level 1 can type in the sixth value box; for every other level it is
        ' read-only.
        If Principal.UsuNivel = 1 Then

            TxtMoneda6.ReadOnly = False
        Else

            TxtMoneda6.ReadOnly = True
        End If


    End Sub

    ''' <summary>
    ''' The order is clear, then format and set captions, then enable the browse buttons.
    ''' </summary>
    Private Sub ComparativoAnualMensual_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Limpiar()
        Texto()
        HabilitarBotones()
    End Sub


    ''' <summary>
    ''' Enter (character 13) in the branch box moves focus to the year box.
    ''' </summary>
    Private Sub TextBox1_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TextBox1.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        If KeyAscii = 13 Then
            TextBox2.Focus()
        End If
    End Sub

    ''' <summary>
    ''' Enter moves focus straight to the save button.
    ''' </summary>
    Private Sub TextBox9_KeyPress(sender As Object, e As KeyPressEventArgs)
        Dim KeyAscii As Short = Asc(e.KeyChar)
        If KeyAscii = 13 Then
            cmdGrabar.Focus()
        End If
    End Sub

    Private Sub cmdGrabar_Click(sender As Object, e As EventArgs) Handles cmdGrabar.Click
        Grabar()
    End Sub

    ''' <summary>
    ''' The branch is checked first, then the year, and each failure returns focus to the empty box.
    ''' The operation is then chosen by caption: with "&amp;Grabar" insertarcomparativo is called,
    ''' and with any other caption, for example "&amp;Grabar Mod.", ModificarComparativo is called.
    ''' </summary>
    Private Sub Grabar()
        ' A box holding only spaces counts as empty because the text is trimmed before the
        ' comparison.
        If TextBox1.Text.Trim() = "" Then
            Principal.Mensaje("Ingrese una sucursal", Nothing)
            TextBox1.Focus()
            Exit Sub
        End If
        If TextBox2.Text.Trim() = "" Then
            Principal.Mensaje("Ingrese un año", Nothing)
            TextBox2.Focus()
            Exit Sub
        End If
        If cmdGrabar.Text = "&Grabar" Then

            ' The twelve values are passed as raw text in box order, together with the company
            ' code and user code from Principal.
            If SentVentas.insertarcomparativo(TextBox1.Text, TextBox2.Text, TxtMoneda1.Text, TxtMoneda2.Text, TxtMoneda3.Text, TxtMoneda4.Text, TxtMoneda5.Text, TxtMoneda6.Text, TxtMoneda7.Text, TxtMoneda8.Text, TxtMoneda9.Text, TxtMoneda10.Text, TxtMoneda11.Text, TxtMoneda12.Text, Principal.EmpCodigo, Principal.UsuCodigo) Then
                Principal.Mensaje("Registro guardado correctamente", Nothing)
            Else
                Principal.Mensaje("El registro no se ha guardado", Nothing)
                ' On a failed save the method returns before the reset below, so the entered
                ' values and the edit-mode buttons stay in place for a retry.
                Exit Sub
            End If

        Else

            If SentVentas.ModificarComparativo(TextBox1.Text, TextBox2.Text, TxtMoneda1.Text, TxtMoneda2.Text, TxtMoneda3.Text, TxtMoneda4.Text, TxtMoneda5.Text, TxtMoneda6.Text, TxtMoneda7.Text, TxtMoneda8.Text, TxtMoneda9.Text, TxtMoneda10.Text, TxtMoneda11.Text, TxtMoneda12.Text, Principal.EmpCodigo, Principal.UsuCodigo) Then
                Principal.Mensaje("Registro Modificado", Nothing)
            Else
                Principal.Mensaje("Registro No se Modifico", Nothing)
                Exit Sub
            End If

        End If
        ' After a successful insert or modify, the form goes back to browse mode, the caption
        ' returns to insert mode, and the fields are cleared.
        HabilitarBotones()
        cmdNuevo.Focus()
        CargarDatos = True
        ' Restores the insert caption so the next save creates a record instead of modifying one.
        If cmdGrabar.Text = "&Grabar Mod." Then
            cmdGrabar.Text = "&Grabar"
        End If
        CargarDatos = True
        Limpiar()

    End Sub



    ''' <summary>
    ''' Enter moves focus to the next value box (1 to 2 and so on up to 12, then to the save
    ''' button). A character with code 0 is marked handled so the box does not receive it.
    ''' </summary>
    Private Sub TxtMoneda1_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TxtMoneda1.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        If KeyAscii = 13 Then
            TxtMoneda2.Focus()
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TxtMoneda2_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TxtMoneda2.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        If KeyAscii = 13 Then
            TxtMoneda3.Focus()
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TxtMoneda3_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TxtMoneda3.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        If KeyAscii = 13 Then
            TxtMoneda4.Focus()
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TxtMoneda4_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TxtMoneda4.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        If KeyAscii = 13 Then
            TxtMoneda5.Focus()
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TxtMoneda5_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TxtMoneda5.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        If KeyAscii = 13 Then
            TxtMoneda6.Focus()
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TxtMoneda6_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TxtMoneda6.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        If KeyAscii = 13 Then
            TxtMoneda7.Focus()
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TxtMoneda7_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TxtMoneda7.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        If KeyAscii = 13 Then
            TxtMoneda8.Focus()
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TxtMoneda8_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TxtMoneda8.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        If KeyAscii = 13 Then
            TxtMoneda9.Focus()
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TxtMoneda9_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TxtMoneda9.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        If KeyAscii = 13 Then
            TxtMoneda10.Focus()
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TxtMoneda10_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TxtMoneda10.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        If KeyAscii = 13 Then
            TxtMoneda11.Focus()
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TxtMoneda11_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TxtMoneda11.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        If KeyAscii = 13 Then
            TxtMoneda12.Focus()
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' As the last box in the chain, it sends Enter to the save button instead of another value
    ''' box.
    ''' </summary>
    Private Sub TxtMoneda12_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TxtMoneda12.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        If KeyAscii = 13 Then
            cmdGrabar.Focus()
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub



    ''' <summary>
    ''' Empty handler; typing in the year box has no effect here.
    ''' </summary>
    Private Sub TextBox2_TextChanged(sender As Object, e As EventArgs) Handles TextBox2.TextChanged

    End Sub

    Private Sub TextBox2_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TextBox2.KeyPress

    End Sub

    ''' <summary>
    ''' The new-record command calls Nuevo, which goes to edit mode with cleared fields. The save
    ''' caption is left as it is, so the next save is an insert while the caption is still
    ''' "&amp;Grabar".
    ''' </summary>
    Private Sub cmdNuevo_Click(sender As Object, e As EventArgs) Handles cmdNuevo.Click
        Nuevo()
    End Sub

    Private Sub Nuevo()
        DeshabilitarBotones()
        Limpiar()
    End Sub

End Class
End Namespace

' Deletes rows from the form's sale table (dtVentas) and its detail table (dtDetalle) while
' keeping the two consistent, and connects the command buttons and the arrow and Enter keys to the
' form's routines. The selected row is given by Linea_2 as a one-based position, and 0 means
' nothing is selected. Removing a sale's last detail also removes that sale, and removing a sale
' removes all of its details. After each removal the remaining rows' Venta or Detalle column is
' renumbered from 1. When no sales remain, the user is offered deletion of the whole record
' through sentReparto.Eliminar. buscar_tabla fills shared search variables and reads the chosen
' code back from a BuscarCodigo dialog.
Imports system.data.sqlclient

Namespace stock
Partial Public Class frmReparto
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Set to True in EliminarVenta right before VerificarDatos is called, after the whole record
    ''' has been deleted.
    ''' </summary>
    Dim CargarDatos As Boolean


    Friend WithEvents TextBox4 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox2 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox1 As System.Windows.Forms.TextBox
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents Label14 As System.Windows.Forms.Label
    Friend WithEvents TextBox13 As System.Windows.Forms.TextBox
    Friend WithEvents Label22 As System.Windows.Forms.Label
    Friend WithEvents Label23 As System.Windows.Forms.Label
    Friend WithEvents TextBox16 As System.Windows.Forms.TextBox
    Friend WithEvents TxtMoneda7 As TxtMoneda.TxtMoneda
    Friend WithEvents TxtMoneda8 As TxtMoneda.TxtMoneda

    ''' <summary>
    ''' Deletes the detail row at one-based position Linea_2 after the user confirms. It does
    ''' nothing unless TxtMoneda1 holds text, and Limpiar_DgDetalle empties that field, so a row
    ''' must be selected again before the next deletion.
    ''' </summary>
    Private Sub EliminarDetalle()
        If TxtMoneda1.Text <> "" Then
            If Linea_2 <> 0 Then
                Dim c As New frmMensaje
                Dim dialogres As Boolean = True
                Dim TipoComprobante, vta As String
                ' Sale number and type are read before the row is deleted, because they are needed
                ' afterward to check whether the sale still has other details.
                TipoComprobante = dtDetalle.Rows(Linea_2 - 1).Item("TipoComprobante")
                vta = dtDetalle.Rows(Linea_2 - 1).Item("NumVenta")
                c.lblMensaje.Text = "Desea eliminar el detalle del comprobante"
                c.ShowDialog()
                If c.DialogResult = Windows.Forms.DialogResult.Yes Then
                    Dim dsfacturas As New DataSet

                    dtDetalle.Rows(Linea_2 - 1).Delete()
                    Dim i As Integer

                    ' Detalle is rewritten as row position plus one, so after the second of four
                    ' rows is removed, the remaining three read 1, 2, 3.
                    For i = 0 To dtDetalle.Rows.Count - 1
                        dtDetalle.Rows(i).Item("Detalle") = i + 1
                    Next
                    ' dialogres ends True if any remaining detail row still has the same NumVenta
                    ' and TipoComprobante, and False otherwise. If no detail rows remain, this
                    ' loop does not run and dialogres keeps its starting True, so the sale row is
                    ' not removed here.
                    For i = 0 To dtDetalle.Rows.Count - 1

                        If vta = dtDetalle.Rows(i).Item("NumVenta") And TipoComprobante = dtDetalle.Rows(i).Item("TipoComprobante") Then
                            dialogres = True
                            Exit For
                        Else
                            dialogres = False
                        End If
                    Next

                    ' The sale has no details left, so its first matching row in dtVentas is
                    ' removed and the Venta column is renumbered from 1.
                    If Not dialogres Then
                        For i = 0 To dtVentas.Rows.Count - 1
                            If vta = dtVentas.Rows(i).Item("NumVenta") And TipoComprobante = dtVentas.Rows(i).Item("TipoComprobante") Then
                                dtVentas.Rows(i).Delete()
                                Exit For
                            End If
                        Next
                        For i = 0 To dtVentas.Rows.Count - 1
                            dtVentas.Rows(i).Item("Venta") = i + 1
                        Next
                    End If

                    Dim cant As Integer = dtDetalle.Rows.Count

                    ' When the detail table is empty, a message is shown and Eliminar is called.
                    If cant = 0 Then
                        Mensaje("No existen mas detalles")
                        Eliminar()
                    End If
                    MakeStyleDetalle()
                    Me.DgDetalle.DataSource = dsDetalle.Tables("dtDetalle")
                End If
                c.Dispose()
            End If
        End If

        ' These steps run even when the user answers No or nothing was selected. Linea_2 is
        ' lowered by one whenever it is above zero.
        Limpiar_DgDetalle()
        Limpiar_DgVenta()
        If Linea_2 > 0 Then Linea_2 = Linea_2 - 1
    End Sub
    ''' <summary>
    ''' Deletes the sale at position Linea_2 together with every detail row of the same NumVenta and
    ''' TipoComprobante. Then, if no sales remain, it offers to delete the whole record stored under
    ''' the number in TextBox4.
    ''' </summary>
    Private Sub EliminarVenta()
        Dim contador As Integer = 0
        Dim dialogres As Boolean = False
        If dtVentas.Rows.Count > 0 Then
            Dim seguirEliminando As Boolean
            Dim eliminado As Boolean = False

            If Linea_2 <> 0 Then
                Dim c As New frmMensaje
                c.lblMensaje.Text = "Desea eliminar la venta"
                c.ShowDialog()
                If c.DialogResult = Windows.Forms.DialogResult.Yes Then
                    Dim dsfacturas As New DataSet

                    ' TextBox7 and TextBox8 hold the deleted sale's keys for the detail loop
                    ' below, and Limpiar_DgVenta clears them afterward.
                    TextBox7.Text = dtVentas.Rows(Linea_2 - 1).Item("NumVenta")
                    TextBox8.Text = dtVentas.Rows(Linea_2 - 1).Item("TipoComprobante")

                    dtVentas.Rows(Linea_2 - 1).Delete()
                    Dim i As Integer
                    For i = 0 To dtVentas.Rows.Count - 1

                        dtVentas.Rows(i).Item("Venta") = i + 1
                    Next

                    Try
                        ' Each pass deletes at most one matching detail and then restarts the
                        ' scan, because deleting and renumbering shifts row positions. eliminado
                        ' becomes True when a pass ends with no match; the next pass then skips
                        ' the scan, seguirEliminando stays False, and the loop ends. Example,
                        ' deleting A with details A, B, A: pass 1 removes row 0, pass 2 skips B
                        ' and removes the A now at row 1, pass 3 finds only B, and pass 4 exits.
                        ' An empty dtDetalle ends the loop on the first pass.
                        Do Until dialogres = True
                            dialogres = False
                            seguirEliminando = False

                            If eliminado = False Then
                                For i = 0 To dtDetalle.Rows.Count - 1

                                    If TextBox7.Text = dtDetalle.Rows(i).Item("NumVenta") And TextBox8.Text = dtDetalle.Rows(i).Item("TipoComprobante") Then
                                        dtDetalle.Rows(i).Delete()
                                        For contador = 0 To dtDetalle.Rows.Count - 1
                                            dtDetalle.Rows(contador).Item("Detalle") = contador + 1
                                        Next
                                        seguirEliminando = True
                                        eliminado = False
                                        Exit For
                                    Else
                                        seguirEliminando = True
                                        eliminado = True
                                    End If

                                Next
                            End If

                            If seguirEliminando = True Then
                                dialogres = False
                            Else
                                dialogres = True

                            End If
                        Loop

                    Catch ex As Exception
                        ' Any exception raised in the loop is shown in a message box, and the
                        ' method goes on to refresh the grids.
                        MsgBox(ex.ToString)
                    End Try


                    Me.MakeStyleDetalle()
                    Me.DgVentas.DataSource = dsVentas.Tables("dtVentas")

                End If
                c.Dispose()
            End If
            Limpiar_DgVenta()
            Limpiar_DgDetalle()


        Else
            Mensaje("No existen ventas a eliminar")
        End If
        ' This check also runs when there were no sales to begin with, right after the no-sales
        ' message. Val returns 0 for empty or non-numeric text, so the prompt is skipped when
        ' TextBox4 holds no record number.
        If dtVentas.Rows.Count = 0 Then
            If Val(Me.TextBox4.Text) <> 0 Then
                Dim c As New frmMensaje
                c.lblMensaje.Text = "Desea  eliminar el Reparto " & Me.TextBox1.Text & "?"
                c.ShowDialog()
                If c.DialogResult = Windows.Forms.DialogResult.Yes Then
                    ' On a successful delete, the form is cleared, CargarDatos is set before
                    ' VerificarDatos runs, and the buttons are re-enabled. On failure, only a
                    ' message is shown.
                    If sentReparto.Eliminar(CLng(Me.TextBox4.Text)) Then
                        Limpiar()
                        CargarDatos = True
                        VerificarDatos()
                        Mensaje("Registro Eliminado")
                        HabilitarBotones()
                    Else
                        Mensaje("Registro no fue Eliminado")
                    End If
                End If
            End If
            Limpiar_DgVenta()
            Limpiar_DgDetalle()
        End If
    End Sub

    Private Sub Borrar2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles picturebox2.Click
        EliminarDetalle()
    End Sub

    Private Sub PictureBox1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PictureBox1.Click
        EliminarVenta()
    End Sub
    ''' <summary>
    ''' Blanks the fields that show the selected sale, including TextBox7 and TextBox8, which
    ''' EliminarVenta uses as keys.
    ''' </summary>
    Private Sub Limpiar_DgVenta()
        TextBox8.Text = ""
        TextBox7.Text = ""
        Label9.Text = ""
        Label10.Text = ""
    End Sub
    ''' <summary>
    ''' Blanks the fields that show the selected detail. Emptying TxtMoneda1 makes EliminarDetalle
    ''' do nothing until that field is filled again.
    ''' </summary>
    Private Sub Limpiar_DgDetalle()
        Label11.Text = ""
        Label12.Text = ""
        Label13.Text = ""
        Label14.Text = ""
        TxtMoneda1.Text = ""
        TxtMoneda7.Text = ""
        TxtMoneda8.Text = ""

        Label22.Text = ""
        Label23.Text = ""

    End Sub


    ''' <summary>
    ''' The Left arrow moves focus to TextBox8, and TextBox7 below does the same.
    ''' </summary>
    Private Sub TxtMoneda7_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtMoneda7.KeyDown
        Select Case e.KeyCode
            Case Keys.Left
                Me.TextBox8.Focus()

        End Select
    End Sub

    ''' <summary>
    ''' The click handlers below only forward each command button to the matching form routine.
    ''' </summary>
    Private Sub Button4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdNuevo.Click
        Nuevo() ' Button4 - Nuevo
    End Sub

    Private Sub Button11_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdAnterior.Click
        Anterior() ' Button11 - Anterior
    End Sub

    Private Sub Button5_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdPrimero.Click
        Primero() ' Button5 - Primero
    End Sub

    Private Sub Button9_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdUltimo.Click
        Ultimo() ' Button9 - Ultimo
    End Sub

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdEliminar.Click
        Eliminar() ' Button1 - Eliminar
    End Sub

    Private Sub Button7_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCancelar.Click
        Cancelar() ' Button7 - Cancelar
    End Sub

    Private Sub Button10_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdSiguiente.Click
        Siguiente() ' Button10 - Siguiente
    End Sub

    Private Sub Button8_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdModificar.Click
        Modificar() ' Button8 - Modificar


    End Sub

    Private Sub Button12_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdGrabar.Click
        Grabar() ' Button12 - Grabar

    End Sub

    Friend WithEvents Label53 As System.Windows.Forms.Label
    Friend WithEvents Label52 As System.Windows.Forms.Label
    Friend WithEvents Label51 As System.Windows.Forms.Label
    Friend WithEvents Label50 As System.Windows.Forms.Label
    Friend WithEvents Label49 As System.Windows.Forms.Label
    Friend WithEvents Label44 As System.Windows.Forms.Label
    Friend WithEvents Label43 As System.Windows.Forms.Label
    ''' <summary>
    ''' Lets through only digits, backspace, Enter, space and asterisk, and swallows any other key
    ''' by setting Handled. Enter moves focus to TextBox13 and is still passed on. Asterisk is in
    ''' the allowed list but is then swallowed too, so typing 'a' or '*' adds nothing, while '7' is
    ''' accepted.
    ''' </summary>
    Private Sub Button2_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Button2.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        Dim Es_Validado As Object
        Es_Validado = "0123456789" & Chr(8) & Chr(13) & " " & "*"
        If InStr(Es_Validado, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else
            If KeyAscii = 13 Then
                TextBox13.Focus()
            End If
            If KeyAscii = 42 Then
                KeyAscii = 0
            End If
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TextBox7_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox7.KeyDown
        Select Case e.KeyCode
            Case Keys.Left
                Me.TextBox8.Focus()

        End Select
    End Sub

    Private Sub TextBox6_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox6.TextChanged

    End Sub

    ''' <summary>
    ''' Up and Down arrows move focus between fields: TextBox6 goes up to TextBox2 and down to
    ''' TextBox3, and TextBox5 goes up to TextBox3 and down to TextBox8.
    ''' </summary>
    Private Sub TextBox6_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox6.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                Me.TextBox2.Focus()

            Case Keys.Down
                Me.TextBox3.Focus()

        End Select
    End Sub

    Private Sub TextBox3_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox3.TextChanged

    End Sub


    Private Sub TextBox8_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox8.TextChanged

    End Sub


    Private Sub TextBox5_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox5.TextChanged

    End Sub

    Private Sub TextBox5_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox5.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                Me.TextBox3.Focus()

            Case Keys.Down
                Me.TextBox8.Focus()
        End Select
    End Sub
    ''' <summary>
    ''' Opens the BuscarCodigo dialog for the given table and returns the chosen code through the
    ''' shared variable campo_clave_tablas. The table and field names are stored in shared variables
    ''' before the dialog is shown, and the dialog title is set to the table name.
    ''' </summary>
    Public Sub buscar_tabla(ByVal nombre_tabla As String, ByVal campo_para_busqueda As String, ByVal nombre_campo_codigo As String, ByVal nombre_campo_numcodigo As String)
        Dim wuf As New BuscarCodigo
        Dim sbs As New Funcion.Funcion
        campo_clave_tablas = 0

        CodigoBus = nombre_campo_codigo
        DescripcionBus = campo_para_busqueda
        NumCodigoBus = nombre_campo_numcodigo
        NombretablaBus = nombre_tabla

        campo_clave_tablas = "0"
        wuf.Text = nombre_tabla
        wuf.ShowDialog()
        ' Only an OK result replaces the key; on any other result, campo_clave_tablas keeps the
        ' "0" assigned above.
        If wuf.DialogResult = Windows.Forms.DialogResult.OK Then
            Dim parame As parametros
            parame = wuf.ResultadoBusqueda
            campo_clave_tablas = parame.CodBuscar
        End If
        wuf.Dispose()
    End Sub

    Private Sub GroupBox4_Enter(ByVal sender As System.Object, ByVal e As System.EventArgs)

    End Sub


    Private Sub TxtMoneda1_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtMoneda1.TextChanged

    End Sub

    Private Sub RadioButton1_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)

    End Sub

    Private Sub DgDetalle_Navigate(ByVal sender As System.Object, ByVal ne As System.Windows.Forms.NavigateEventArgs) Handles DgDetalle.Navigate

    End Sub

    Private Sub TxtMoneda5_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtMoneda5.TextChanged

    End Sub

    ''' <summary>
    ''' Enter moves focus to TextBox13. Other keys pass through, since KeyAscii is zero only for a
    ''' null character.
    ''' </summary>
    Private Sub TxtMoneda5_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda5.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)

        If KeyAscii = 13 Then
            Me.TextBox13.Focus()
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Up goes to TextBox16 and Down goes to TextBox13, the same field that Enter reaches in the
    ''' handler above.
    ''' </summary>
    Private Sub TxtMoneda5_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtMoneda5.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                Me.TextBox16.Focus()
            Case Keys.Down
                Me.TextBox13.Focus()
        End Select
    End Sub

    Private Sub TextBox7_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox7.TextChanged

    End Sub
End Class
End Namespace

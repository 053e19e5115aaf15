' Part of the Reparto form that removes sales and their detail lines from two in-memory tables,
' dtVentas and dtDetalle, shown in DgVentas and DgDetalle, and forwards the record buttons to
' routines of the form. Linea_2 holds the selected row, and both delete routines read it.
' EliminarDetalle removes one detail line and also drops its sale once no line of that sale is
' left. EliminarVenta removes a sale with all its lines, then offers to delete the whole Reparto
' through sentReparto. Option Compare Text makes the NumVenta and TipoComprobante string matches
' below ignore case.
Option Compare Text
Imports Funcion
Imports BuscadorGenerico
Namespace stock
Partial Public Class Reparto
    Inherits System.Windows.Forms.Form

    Friend WithEvents TextBox4 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox1 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox7 As System.Windows.Forms.TextBox
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents DgDetalle As System.Windows.Forms.DataGrid
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents Label14 As System.Windows.Forms.Label
    Friend WithEvents DgVentas As System.Windows.Forms.DataGrid
    Friend WithEvents TextBox13 As System.Windows.Forms.TextBox
    Friend WithEvents TxtMoneda1 As TxtMoneda.TxtMoneda
    Friend WithEvents Label22 As System.Windows.Forms.Label
    Friend WithEvents Label23 As System.Windows.Forms.Label

    ''' <summary>
    ''' Data-access object whose Eliminar deletes a stored Reparto by the key kept in TextBox4.Tag.
    ''' </summary>
    Dim sentReparto As New SentReparto.Reparto

    Dim CargarDatos As Boolean

    Dim dsVentas As DataSet
    Dim dsDetalle As DataSet

    ''' <summary>
    ''' Selected grid row counted from 1; 0 means no row is selected, and row index Linea_2 - 1 is
    ''' used.
    ''' </summary>
    Dim Linea_2 As Int32

    Dim dtVentas As DataTable
    Dim dtDetalle As DataTable
    ''' <summary>
    ''' Needs a filled TxtMoneda1 and a selected row. After the user confirms, it deletes the row,
    ''' renumbers the Detalle column from 1, and checks whether the same sale still has lines.
    ''' </summary>
    Private Sub EliminarDetalle()
        If TxtMoneda1.Text <> "" Then
            If Linea_2 <> 0 Then
                Dim frm As New frmMensaje
                Dim TipoComprobante, NumVenta As String, flag As Boolean = True
                ' The sale keys are read before the delete, because the comparison after it needs
                ' them.
                TipoComprobante = dtDetalle.Rows(Linea_2 - 1).Item("TipoComprobante")
                NumVenta = dtDetalle.Rows(Linea_2 - 1).Item("NumVenta")
                frm.lblMensaje.Text = "Desea eliminar el detalle del comprobante"
                frm.ShowDialog()

                If frm.DialogResult = Windows.Forms.DialogResult.Yes Then
                    Dim j, k As Int32
                    Dim rps As New DataSet

                    j = Linea_2 - 1
                    dtDetalle.Rows(j).Delete()

                    For j = 0 To dtDetalle.Rows.Count - 1
                        dtDetalle.Rows(j)("Detalle") = j + 1
                    Next

                    ' flag ends True when any remaining row matches both keys. If no rows remain,
                    ' the loop does not run and flag keeps its initial True, so the reg = 0 branch
                    ' below handles that case instead.
                    For j = 0 To dtDetalle.Rows.Count - 1

                        If (NumVenta = dtDetalle.Rows(j).Item("NumVenta")) And TipoComprobante = dtDetalle.Rows(j).Item("TipoComprobante") Then
                            flag = True
                            Exit For
                        Else
                            flag = False
                        End If


                    Next

                    ' The deleted line was the last one of its sale, so the matching sale row is
                    ' deleted and the Venta column is renumbered from 1.
                    If flag = False Then

                        For j = 0 To dtVentas.Rows.Count - 1
                            If NumVenta = dtVentas.Rows(j).Item("NumVenta") And TipoComprobante = dtVentas.Rows(j).Item("TipoComprobante") Then
                                dtVentas.Rows(j).Delete()
                                k = j
                                Exit For
                            End If
                        Next

                        For k = 0 To dtVentas.Rows.Count - 1
                            dtVentas.Rows(k)("Venta") = k + 1
                        Next

                    End If

                    Dim reg As Int32

                    reg = dtDetalle.Rows.Count

                    ' No detail lines are left, so the user is told and Eliminar runs, the same
                    ' routine as cmdEliminar.
                    If reg = 0 Then
                        Mensaje("No existen mas detalles")
                        Eliminar()
                    End If

                    MakeStyleDetalle()
                    DgDetalle.DataSource = dsDetalle.Tables("dtDetalle")
                End If

                frm.Dispose()
            End If
        End If

        ' The side fields are cleared and Linea_2 is stepped back on every call, even when nothing
        ' was deleted.
        Limpiar_DgDetalle()

        Limpiar_DgVenta()

        Linea_2 = Linea_2 - 1

    End Sub

    ''' <summary>
    ''' Deletes the selected sale, then its detail lines, then, if no sales remain, asks whether to
    ''' delete the stored Reparto.
    ''' </summary>
    Private Sub EliminarVenta()
        Dim j As Int32 = 0

        Dim Finalizar As Boolean = False

        If dtVentas.Rows.Count > 0 Then

            Dim Eliminado As Boolean

            Dim next_registro As Boolean = False

            If Linea_2 <> 0 Then
                Dim frm As New frmMensaje
                frm.lblMensaje.Text = "Desea eliminar la venta"
                frm.ShowDialog()

                If frm.DialogResult = Windows.Forms.DialogResult.Yes Then
                    Dim k As Int32
                    Dim rps As New DataSet


                    ' TextBox7 and TextBox8 carry the deleted sale's NumVenta and TipoComprobante,
                    ' which the detail loop below compares against.
                    TextBox7.Text = dtVentas.Rows(Linea_2 - 1).Item("NumVenta")
                    TextBox8.Text = dtVentas.Rows(Linea_2 - 1).Item("TipoComprobante")

                    k = Linea_2 - 1

                    dtVentas.Rows(k).Delete()

                    For k = 0 To dtVentas.Rows.Count - 1
                        dtVentas.Rows(k)("Venta") = k + 1
                    Next

                    Try
                        ' Each pass scans dtDetalle for the first matching line, deletes it,
                        ' renumbers and rescans. A scan with no match leaves next_registro True,
                        ' so the next pass skips scanning, Eliminado stays False and the loop
                        ' ends. With rows A, B (match), C, pass 1 deletes B, pass 2 finds no
                        ' match, and pass 3 exits. An empty table exits on the first pass.
                        While Finalizar = False

                        Finalizar = False : Eliminado = False

                        If Not next_registro Then

                            For k = 0 To dtDetalle.Rows.Count - 1

                                If TextBox7.Text = dtDetalle.Rows(k).Item("NumVenta") And TextBox8.Text = dtDetalle.Rows(k).Item("TipoComprobante") Then
                                    dtDetalle.Rows(k).Delete()

                                    For j = 0 To dtDetalle.Rows.Count - 1
                                        dtDetalle.Rows(j)("Detalle") = j + 1
                                    Next

                                    Eliminado = True
                                    next_registro = False
                                    Exit For

                                Else
                                    Eliminado = True
                                    next_registro = True
                                End If

                            Next

                        End If

                        If Eliminado Then
                            Finalizar = False

                        Else
                            Finalizar = True

                        End If
                        End While

                    Catch ex As Exception
                        ' Any error during the cascade is only shown; rows deleted so far stay
                        ' deleted.
                        MsgBox(ex.ToString)
                    End Try


                    MakeStyleDetalle()
                    DgVentas.DataSource = dsVentas.Tables("dtVentas")
                End If

                frm.Dispose()
            End If

            Limpiar_DgVenta()

            Limpiar_DgDetalle()

        Else
            Mensaje("No existen ventas a eliminar")
        End If


        ' Runs whether or not a sale was just removed. A nonzero TextBox4.Tag is the key handed to
        ' sentReparto.Eliminar.
        If dtVentas.Rows.Count = 0 Then
            If Not TextBox4.Tag = 0 Then
                Dim frm As New frmMensaje
                frm.lblMensaje.Text = "Desea  eliminar el Reparto " + TextBox1.Text + "?"
                frm.ShowDialog()
                If frm.DialogResult = Windows.Forms.DialogResult.Yes Then
                    If sentReparto.Eliminar(TextBox4.Tag) = True Then
                        Limpiar()
                        ' CargarDatos is set before VerificarDatos runs, and the buttons are
                        ' re-enabled only after a successful delete.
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

    ''' <summary>
    ''' The two picture boxes act as delete buttons: PictureBox2 removes a detail line and
    ''' PictureBox1 removes a sale.
    ''' </summary>
    Private Sub PictureBox2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PictureBox2.Click
        EliminarDetalle()
    End Sub

    Private Sub PictureBox1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PictureBox1.Click
        EliminarVenta()
    End Sub

    ''' <summary>
    ''' Clears the fields that show the selected sale.
    ''' </summary>
    Private Sub Limpiar_DgVenta()
        Label48.Text = ""
        TextBox8.Text = ""
        TextBox7.Text = ""
        Label9.Text = ""
        Label10.Text = ""
    End Sub

    ''' <summary>
    ''' Clears the fields that show the selected detail line. An empty TxtMoneda1 then blocks
    ''' EliminarDetalle until a line is selected again.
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
    ''' The Handles clause binds each ButtonN_Click to a cmd control, so the method name does not
    ''' tell which button fires it. Each handler only calls the form routine of the same purpose.
    ''' </summary>
    Private Sub Button4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdNuevo.Click
        Nuevo()

    End Sub

    Private Sub Button11_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdAnterior.Click
        Anterior()

    End Sub

    Private Sub Button5_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdPrimero.Click
        Primero()

    End Sub

    Private Sub Button9_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdUltimo.Click
        Ultimo()

    End Sub


    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdEliminar.Click
        Eliminar()

    End Sub

    Private Sub Button7_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCancelar.Click
        Cancelar()

    End Sub

    Private Sub Button10_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdSiguiente.Click
        Siguiente()

    End Sub

    Private Sub Button8_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdModificar.Click
        Modificar()

    End Sub

    Private Sub Button12_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdGrabar.Click
        Grabar()

    End Sub

    Friend WithEvents Label53 As System.Windows.Forms.Label

    Friend WithEvents Label52 As System.Windows.Forms.Label


    Friend WithEvents Label51 As System.Windows.Forms.Label

    Friend WithEvents Label50 As System.Windows.Forms.Label

    Friend WithEvents Label49 As System.Windows.Forms.Label


    Friend WithEvents Label44 As System.Windows.Forms.Label

    Friend WithEvents Label43 As System.Windows.Forms.Label

    ''' <summary>
    ''' Lets through only digits, backspace, Enter and space. Enter also moves focus to TextBox13
    ''' but is still passed on. '*' is in the allowed set, yet code 42 is then zeroed, so it is
    ''' dropped as well.
    ''' </summary>
    Private Sub Button2_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Button2.KeyPress
        Dim Kc As Short
        Dim z As Object
        Kc = Asc(e.KeyChar)
        ' The allowed characters are digits, Chr(8), Chr(13), space and '*'; Chr(13) + " *" is
        ' plain string joining.
        z = "0123456789" & Chr(8) & Chr(13) + " *"
        If InStr(z, Chr(Kc), CompareMethod.Text) = 0 Then
            Kc = 0
        Else
            If Kc = 13 Then
                TextBox13.Focus()
            End If
            If Kc = 42 Then
                Kc = 0
            End If

        End If
        ' Kc = 0 marks a rejected key, and Handled keeps it out of the control.
        If Kc = 0 Then e.Handled = True
    End Sub

    ''' <summary>
    ''' Stores the table, description, code and numeric-code field names in Principal before showing
    ''' BuscarCodigo modally.
    ''' </summary>
    Public Sub buscar_tabla(ByVal nombre_tabla As String, ByVal campo_para_busqueda As String, ByVal nombre_campo_codigo As String, ByVal nombre_campo_numcodigo As String)
        Dim frm_busc_ge As New BuscarCodigo
        Dim fn As New Funcion.Funcion

        Campo_clave_tablas = 0

        Principal.CodigoBus = nombre_campo_codigo
        Principal.DescripcionBus = campo_para_busqueda
        Principal.NumCodigoBus = nombre_campo_numcodigo
        Principal.NombretablaBus = nombre_tabla

        Campo_clave_tablas = "0"
        frm_busc_ge.Text = nombre_tabla
        frm_busc_ge.ShowDialog()

        ' Only OK replaces Campo_clave_tablas with the chosen CodBuscar. Cancel or close leaves
        ' the "0" set above.
        If frm_busc_ge.DialogResult = Windows.Forms.DialogResult.OK Then
            Dim res As parametros
            res = frm_busc_ge.ResultadoBusqueda
            Campo_clave_tablas = res.CodBuscar
        End If
        frm_busc_ge.Dispose()

    End Sub

    Private Sub TextBox8_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox8.TextChanged

    End Sub

    Private Sub TextBox7_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox7.TextChanged

    End Sub

End Class
End Namespace

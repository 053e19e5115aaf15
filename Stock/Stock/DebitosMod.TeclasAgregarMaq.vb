' Handles keyboard input for the DebitosMod form. Pressing Enter in the many TxtMoneda amount
' boxes reruns Cargar_DetVentas and then moves focus along fixed chains of controls. Arrow keys
' and Enter move between radio groups, and Enter inside dgMaquina jumps between column groups
' through both ProcessCmdKey and the grid's KeyPress handler. The machine entry boxes TextBox40 to
' TextBox43 filter characters against Principal.StringCadena, open '*' lookups and finish in
' agregarMaq, which rebuilds the dtMaquina table behind the grid. FormaCobro appends a default row
' to dtFormaCobro, and TextBox45 checks the length of its value on leaving.
Imports Funcion.Funciones_Generales
Imports System.Data.SqlClient
Imports System.Math
Imports TxtMoneda
Imports sentFuncion.Funciones_Generales

Namespace Stock
Partial Public Class DebitosMod
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Enter reruns Cargar_DetVentas and then moves focus, so each Enter recalculates again even
    ''' when the amount is unchanged. Boxes 70 to 77 lead to TxtMoneda33, 34, 36, 37 and on up to
    ''' 41.
    ''' </summary>
    Private Sub TxtMoneda70_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda70.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If KeyAscii = 13 Then
            Cargar_DetVentas()
            TxtMoneda33.Focus()
        End If
        ' KeyAscii is only zero when the typed character is NUL, because this box does no
        ' filtering. Marking it handled keeps that character out of the box; the other handlers
        ' below use the same check for the same reason.
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TxtMoneda71_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda71.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If KeyAscii = 13 Then
            Cargar_DetVentas()
            TxtMoneda34.Focus()
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' This box jumps from 72 to TxtMoneda36, so TxtMoneda35 is not a stop on this chain.
    ''' </summary>
    Private Sub TxtMoneda72_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda72.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If KeyAscii = 13 Then
            Cargar_DetVentas()
            TxtMoneda36.Focus()
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TxtMoneda73_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda73.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If KeyAscii = 13 Then
            Cargar_DetVentas()
            TxtMoneda37.Focus()
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TxtMoneda74_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda74.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If KeyAscii = 13 Then
            Cargar_DetVentas()
            TxtMoneda38.Focus()
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TxtMoneda75_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda75.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If KeyAscii = 13 Then
            Cargar_DetVentas()
            TxtMoneda39.Focus()
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TxtMoneda76_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda76.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If KeyAscii = 13 Then
            Cargar_DetVentas()
            TxtMoneda40.Focus()
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' TxtMoneda173, near the end of its own chain, also lands on TxtMoneda41.
    ''' </summary>
    Private Sub TxtMoneda77_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda77.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If KeyAscii = 13 Then
            Cargar_DetVentas()
            TxtMoneda41.Focus()
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Boxes 129 to 136 map in order onto TxtMoneda43 to TxtMoneda50, and each recalculates first.
    ''' </summary>
    Private Sub TxtMoneda129_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda129.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If KeyAscii = 13 Then
            Cargar_DetVentas()
            TxtMoneda43.Focus()
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TxtMoneda130_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda130.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If KeyAscii = 13 Then
            Cargar_DetVentas()
            TxtMoneda44.Focus()
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TxtMoneda131_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda131.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If KeyAscii = 13 Then
            Cargar_DetVentas()
            TxtMoneda45.Focus()
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TxtMoneda132_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda132.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If KeyAscii = 13 Then
            Cargar_DetVentas()
            TxtMoneda46.Focus()
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TxtMoneda133_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda133.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If KeyAscii = 13 Then
            Cargar_DetVentas()
            TxtMoneda47.Focus()
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TxtMoneda134_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda134.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If KeyAscii = 13 Then
            Cargar_DetVentas()
            TxtMoneda48.Focus()
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TxtMoneda135_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda135.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If KeyAscii = 13 Then
            Cargar_DetVentas()
            TxtMoneda49.Focus()
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' TxtMoneda159 also ends its chain on TxtMoneda50.
    ''' </summary>
    Private Sub TxtMoneda136_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda136.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If KeyAscii = 13 Then
            Cargar_DetVentas()
            TxtMoneda50.Focus()
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Boxes 137 to 143 map onto TxtMoneda54 to TxtMoneda60.
    ''' </summary>
    Private Sub TxtMoneda137_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda137.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If KeyAscii = 13 Then
            Cargar_DetVentas()
            TxtMoneda54.Focus()
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TxtMoneda138_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda138.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If KeyAscii = 13 Then
            Cargar_DetVentas()
            TxtMoneda55.Focus()
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TxtMoneda139_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda139.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If KeyAscii = 13 Then
            Cargar_DetVentas()
            TxtMoneda56.Focus()
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TxtMoneda140_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda140.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If KeyAscii = 13 Then
            Cargar_DetVentas()
            TxtMoneda57.Focus()
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TxtMoneda141_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda141.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If KeyAscii = 13 Then
            Cargar_DetVentas()
            TxtMoneda58.Focus()
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TxtMoneda142_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda142.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If KeyAscii = 13 Then
            Cargar_DetVentas()
            TxtMoneda59.Focus()
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TxtMoneda143_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda143.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If KeyAscii = 13 Then
            Cargar_DetVentas()
            TxtMoneda60.Focus()
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' The last box of this series moves to TxtMoneda66, which is one of the boxes whose Up and
    ''' Down arrows are handled by TxtMon_KeyDown.
    ''' </summary>
    Private Sub TxtMoneda144_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda144.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If KeyAscii = 13 Then
            Cargar_DetVentas()
            TxtMoneda66.Focus()
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Appends one payment row to dtFormaCobro with default values. The row uses currency code 1 at
    ''' rates of 1 and takes the current amount from TxtMoneda51.
    ''' </summary>
    Public Sub FormaCobro()

        Dim dr, cont As DataRow 'Defino una fila
        'Pregunto cuantos items hay creados
        Dim Linea As Integer = dtFormaCobro.Rows.Count + 1
        ' Linea is the 1-based position of the new row. With 2 rows already present, Linea is 3,
        ' and Rows(2) below is the row just added.
        cont = dtFormaCobro.NewRow
        cont("Linea") = Linea
        dtFormaCobro.Rows.Add(cont)

        ' The code is one more than whatever Principal.funcion.Maximo returns for CODCOBRO of
        ' TIPOCOBRO, so it is computed again on each call.
        dtFormaCobro.Rows(Linea - 1).Item("CODFORCOBRO") = Principal.funcion.Maximo("CODCOBRO", "TIPOCOBRO") + 1
        dtFormaCobro.Rows(Linea - 1).Item("CODMONEDA") = 1
        ' The currency number is read for code 1, scoped to the current company in
        ' Principal.EmpCodigo.
        dtFormaCobro.Rows(Linea - 1).Item("MONEDA") = Principal.funcion.Descripcion_Tabla("NUMMONEDA", "MONEDA", "CODMONEDA", 1, Principal.EmpCodigo)
        dtFormaCobro.Rows(Linea - 1).Item("COTIZACION1") = 1
        dtFormaCobro.Rows(Linea - 1).Item("COTIZACION2") = 1
        ' TxtMonedaBase is read when this runs, so the row keeps the amount from that moment and
        ' is not updated later.
        dtFormaCobro.Rows(Linea - 1).Item("IMPORTE") = TxtMoneda51.TxtMonedaBase


    End Sub

    ''' <summary>
    ''' Enter on either payment-mode radio button moves to TextBox4.
    ''' </summary>
    Private Sub ModPago_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles RadioButton1.KeyPress, RadioButton2.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If KeyAscii = 13 Then
            TextBox4.Focus()
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Up goes back to TextBox44 and Down goes to TextBox4, the same target Enter uses.
    ''' </summary>
    Private Sub ModPago_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles RadioButton1.KeyDown, RadioButton2.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox44.Focus()
            Case Keys.Down
                TextBox4.Focus()
        End Select
    End Sub

    ''' <summary>
    ''' Enter on either payment-form radio button moves to the date control Fecha1.
    ''' </summary>
    Private Sub ForPago_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles RadioButton5.KeyPress, RadioButton6.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If KeyAscii = 13 Then
            Fecha1.Focus()
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' GroupBox10 shares this handler, so the arrows work whether the group or one of its buttons
    ''' holds focus. Up returns to TextBox45.
    ''' </summary>
    Private Sub ForPago_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles GroupBox10.KeyDown, RadioButton5.KeyDown, RadioButton6.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox45.Focus()
            Case Keys.Down
                Fecha1.Focus()
        End Select
    End Sub

    Private Sub TextBox7_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox7.TextChanged

    End Sub

    Private Sub TextBox44_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox44.TextChanged

    End Sub

    Private Sub TextBox35_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox35.TextChanged

    End Sub

    ''' <summary>
    ''' Enter moves to TextBox5. This method carries no Handles clause, so it runs only where it is
    ''' attached to an event by hand.
    ''' </summary>
    Private Sub CheckBox2_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If KeyAscii = 13 Then
            TextBox5.Focus()
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TextBox36_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox36.TextChanged

    End Sub

    Private Sub TxtWhatsapp_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtWhatsapp.TextChanged

    End Sub

    ''' <summary>
    ''' _x and _y give the column and row that the Enter jump starts from. Any exception is caught
    ''' and dropped, so a failed cell access leaves the selection as it was.
    ''' </summary>
    Private Sub dgMaquina_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles dgMaquina.KeyPress
        Try
            Dim KeyAscii As Short = CShort(Asc(e.KeyChar))

            ' A '*' sets _Contador to 1 before HabilitaAnt runs. The character is not marked
            ' handled here.
            If KeyAscii = 42 Then
                _Contador = 1
                HabilitaAnt()
            End If

            If KeyAscii = 13 Then

                ' Enter is marked handled so that the grid does not also apply its own Enter
                ' action.
                e.Handled = True


                ' Each "Is < n And (_x >= m)" compares _x with n And the Boolean. A true Boolean
                ' is -1, so the bound stays n; a false one is 0. For example, _x = 7 fails "< 2"
                ' and "< 6", then matches "< 9", so cell 9 is selected. Columns above 26 match no
                ' case, and nothing moves.
                Select Case _x


                    Case Is < 2
                        ' Setting Selected only adds the cell to the selection and does not change
                        ' CurrentCell, unlike ProcessCmdKey.
                        dgMaquina.Rows(_y).Cells(2).Selected = True
                    Case Is < 6 And (_x >= 2) 'Item
                        dgMaquina.Rows(_y).Cells(6).Selected = True
                    Case Is < 9 And (_x >= 6) 'Fecha Entrega
                        dgMaquina.Rows(_y).Cells(9).Selected = True
                    Case Is < 12 And (_x >= 9) 'Cantidad
                        dgMaquina.Rows(_y).Cells(12).Selected = True
                    Case Is < 15 And (_x >= 12) 'Costo
                        dgMaquina.Rows(_y).Cells(15).Selected = True
                    Case Is < 18 And (_x >= 15) 'IVA
                        dgMaquina.Rows(_y).Cells(18).Selected = True
                    Case Is < 21 And (_x >= 18) 'IVA
                        dgMaquina.Rows(_y).Cells(21).Selected = True
                    Case Is < 24 And (_x >= 21) 'IVA
                        dgMaquina.Rows(_y).Cells(24).Selected = True
                    ' Columns 24 to 26 wrap back to column 0 of the same row.
                    Case Is <= 26 And (_x >= 24) 'IVA
                        dgMaquina.Rows(_y).Cells(0).Selected = True

                End Select

            End If

            If KeyAscii = 0 Then
                e.Handled = True
            End If

        Catch ex As Exception

        End Try

    End Sub

    ''' <summary>
    ''' Takes over the Enter key for dgMaquina before normal key handling. It moves CurrentCell to
    ''' the start of the next column group and wraps from the last column to the next row.
    ''' </summary>
    Protected Overrides Function ProcessCmdKey(ByRef msg As System.Windows.Forms.Message, ByVal keyData As System.Windows.Forms.Keys) As Boolean
        ' While a cell is being edited, focus sits in the editing control rather than the grid
        ' itself, so edit mode is tested as well as Focused.
        If Not (dgMaquina.Focused OrElse dgMaquina.IsCurrentCellInEditMode) Then
            Return MyBase.ProcessCmdKey(msg, keyData)
        End If
        ' Only a bare Enter is taken over. Shift+Enter or Ctrl+Enter gives a different keyData and
        ' goes through default processing.
        If keyData <> Keys.Enter Then
            Return MyBase.ProcessCmdKey(msg, keyData)
        End If

        Dim cell As DataGridViewCell = dgMaquina.CurrentCell
        ' Returning False here also skips MyBase.ProcessCmdKey, so the key just continues through
        ' normal message handling.
        If cell Is Nothing Then
            ' No hay celda actual (por ejemplo, la grilla está vacía)
            Return False
        End If

        Dim _columnIndex As Integer = cell.ColumnIndex
        Dim _rowIndex As Integer = cell.RowIndex

        ' The last column takes priority over the groups below. With 27 columns, column 26 moves
        ' to column 0 of the next row, and on the last row it goes back to row 0.
        If _columnIndex = dgMaquina.Columns.Count - 1 Then
            If _rowIndex = dgMaquina.Rows.Count - 1 Then
                cell = dgMaquina.Rows(0).Cells(0)
            Else
                cell = dgMaquina.Rows(_rowIndex + 1).Cells(0)
            End If
        Else
            ' This uses the same column grouping and And evaluation as dgMaquina_KeyPress. For
            ' example, column 13 moves to column 15, and column 22 moves to column 24.
            Select Case _columnIndex
                Case Is < 2
                    cell = dgMaquina.Rows(_rowIndex).Cells(2)
                Case Is < 6 And (_columnIndex >= 2) 'Item
                    cell = dgMaquina.Rows(_rowIndex).Cells(6)
                Case Is < 9 And (_columnIndex >= 6) 'Fecha Entrega
                    cell = dgMaquina.Rows(_rowIndex).Cells(9)
                Case Is < 12 And (_columnIndex >= 9) 'Cantidad
                    cell = dgMaquina.Rows(_rowIndex).Cells(12)
                Case Is < 15 And (_columnIndex >= 12) 'Costo
                    cell = dgMaquina.Rows(_rowIndex).Cells(15)
                Case Is < 18 And (_columnIndex >= 15) 'IVA
                    cell = dgMaquina.Rows(_rowIndex).Cells(18)
                Case Is < 21 And (_columnIndex >= 18) 'IVA
                    cell = dgMaquina.Rows(_rowIndex).Cells(21)
                Case Is < 24 And (_columnIndex >= 21) 'IVA
                    cell = dgMaquina.Rows(_rowIndex).Cells(24)
                Case Is <= 26 And (_columnIndex >= 24) 'IVA
                    cell = dgMaquina.Rows(_rowIndex).Cells(0)
            End Select
        End If

        ' If no case matched, cell is still the current cell, so Enter is consumed without moving.
        ' Returning True keeps the grid from also handling the key.
        dgMaquina.CurrentCell = cell
        Return True
    End Function

    ''' <summary>
    ''' This chain runs 178, 177, 176, 175, 174, 172, 173, recalculating at each step.
    ''' </summary>
    Private Sub TxtMoneda178_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda178.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If KeyAscii = 13 Then
            Cargar_DetVentas()
            TxtMoneda177.Focus()
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TxtMoneda177_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda177.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If KeyAscii = 13 Then
            Cargar_DetVentas()
            TxtMoneda176.Focus()
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TxtMoneda176_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda176.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If KeyAscii = 13 Then
            Cargar_DetVentas()
            TxtMoneda175.Focus()
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TxtMoneda175_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda175.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If KeyAscii = 13 Then
            Cargar_DetVentas()
            TxtMoneda174.Focus()
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TxtMoneda174_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda174.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If KeyAscii = 13 Then
            Cargar_DetVentas()
            TxtMoneda172.Focus()
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TxtMoneda172_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda172.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If KeyAscii = 13 Then
            Cargar_DetVentas()
            TxtMoneda173.Focus()
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' This chain ends on TxtMoneda41, the same target as TxtMoneda77.
    ''' </summary>
    Private Sub TxtMoneda173_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda173.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If KeyAscii = 13 Then
            Cargar_DetVentas()
            TxtMoneda41.Focus()
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' This chain runs 164, 163, 162, 161, 160, 158, 159.
    ''' </summary>
    Private Sub TxtMoneda164_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda164.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If KeyAscii = 13 Then
            Cargar_DetVentas()
            TxtMoneda163.Focus()
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TxtMoneda163_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda163.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If KeyAscii = 13 Then
            Cargar_DetVentas()
            TxtMoneda162.Focus()
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TxtMoneda162_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda162.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If KeyAscii = 13 Then
            Cargar_DetVentas()
            TxtMoneda161.Focus()
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TxtMoneda161_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda161.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If KeyAscii = 13 Then
            Cargar_DetVentas()
            TxtMoneda160.Focus()
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TxtMoneda160_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda160.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If KeyAscii = 13 Then
            Cargar_DetVentas()
            TxtMoneda158.Focus()
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TxtMoneda158_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda158.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If KeyAscii = 13 Then
            Cargar_DetVentas()
            TxtMoneda159.Focus()
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' This chain ends on TxtMoneda50, the same target as TxtMoneda136.
    ''' </summary>
    Private Sub TxtMoneda159_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda159.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If KeyAscii = 13 Then
            Cargar_DetVentas()
            TxtMoneda50.Focus()
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' This chain runs 171, 170, 169, 168, 167, 165, 166.
    ''' </summary>
    Private Sub TxtMoneda171_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda171.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If KeyAscii = 13 Then
            Cargar_DetVentas()
            TxtMoneda170.Focus()
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TxtMoneda170_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda170.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If KeyAscii = 13 Then
            Cargar_DetVentas()
            TxtMoneda169.Focus()
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TxtMoneda169_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda169.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If KeyAscii = 13 Then
            Cargar_DetVentas()
            TxtMoneda168.Focus()
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TxtMoneda168_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda168.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If KeyAscii = 13 Then
            Cargar_DetVentas()
            TxtMoneda167.Focus()
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TxtMoneda167_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda167.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If KeyAscii = 13 Then
            Cargar_DetVentas()
            TxtMoneda165.Focus()
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TxtMoneda165_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda165.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If KeyAscii = 13 Then
            Cargar_DetVentas()
            TxtMoneda166.Focus()
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' This chain ends on TxtMoneda154.
    ''' </summary>
    Private Sub TxtMoneda166_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda166.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If KeyAscii = 13 Then
            Cargar_DetVentas()
            TxtMoneda154.Focus()
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' All six boxes share the same arrow targets: Down to TxtMoneda51, which supplies FormaCobro's
    ''' amount, and Up to TxtMoneda17.
    ''' </summary>
    Private Sub TxtMon_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtMoneda62.KeyDown, TxtMoneda66.KeyDown, TxtMoneda67.KeyDown, TxtMoneda69.KeyDown, TxtMoneda68.KeyDown, TxtMoneda151.KeyDown
        If e.KeyCode = Keys.Down Then
            TxtMoneda51.Focus()
        ElseIf e.KeyCode = Keys.Up Then
            TxtMoneda17.Focus()
        End If
    End Sub

    ''' <summary>
    ''' This is the machine code box. Its input is filtered, Enter moves on to TextBox41, and '*'
    ''' opens a lookup of the MAQUINA table.
    ''' </summary>
    Private Sub TextBox40_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox40.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        ' Any character not found in Principal.StringCadena is turned into 0 and then swallowed
        ' below. Enter and '*' therefore only reach their branches if StringCadena contains them.
        If InStr(Principal.StringCadena, Chr(KeyAscii)) = 0 Then KeyAscii = 0
        If KeyAscii = 13 Then
            TextBox41.Focus()
        End If
        ' The lookup stores the chosen key in MdBuscador.Campo_clave_tablas. The key goes into
        ' Tag, while the box and Label139 show the number and the trimmed description.
        If KeyAscii = 42 Then
            MdBuscador.Buscar_Tabla_Ultimo("MAQUINA", "DESMAQUINA", "CODMAQUINA", "NUMMAQUINA", "Buscar Máquina", "", "", "", "", "", "", "", "", "", "", "")
            ' A key of 0 means nothing was chosen, so the box, its Tag and its label are all
            ' cleared.
            If MdBuscador.Campo_clave_tablas = 0 Then
                TextBox40.Tag = 0
                TextBox40.Text = ""
                Label139.Text = ""
            Else
                TextBox40.Tag = MdBuscador.Campo_clave_tablas
                ' Both lookups are scoped to Principal.EmpCodigo, so a key from another company
                ' would return no description.
                TextBox40.Text = sentFuncion.Descripcion_Tabla("NUMMAQUINA", "MAQUINA", "CODMAQUINA", MdBuscador.Campo_clave_tablas, Principal.EmpCodigo)
                Label139.Text = sentFuncion.Descripcion_Tabla("RTRIM(DESMAQUINA)", "MAQUINA", "CODMAQUINA", MdBuscador.Campo_clave_tablas, Principal.EmpCodigo)
            End If
            ' Marking '*' handled keeps it out of the box after the lookup fills it.
            e.Handled = True
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' The machine number box uses the same character filter, with Enter moving on to the state
    ''' box.
    ''' </summary>
    Private Sub TextBox41_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox41.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If InStr(Principal.StringCadena, Chr(KeyAscii)) = 0 Then KeyAscii = 0
        If KeyAscii = 13 Then
            TextBox42.Focus()
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If

    End Sub

    ''' <summary>
    ''' This is the machine state box. '*' searches ESTADOMAQUINA and fills Tag, Text and Label137
    ''' the same way as the machine lookup.
    ''' </summary>
    Private Sub TextBox42_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox42.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If InStr(Principal.StringCadena, Chr(KeyAscii)) = 0 Then KeyAscii = 0
        If KeyAscii = 13 Then
            TextBox43.Focus()
        End If
        If KeyAscii = 42 Then
            MdBuscador.Buscar_Tabla_Ultimo("ESTADOMAQUINA", "DESCRIPCION", "CODESTADO", "NUMESTADO", "Buscar Estado de Máquina", "", "", "", "", "", "", "", "", "", "", "")
            If MdBuscador.Campo_clave_tablas = 0 Then
                TextBox42.Tag = 0
                TextBox42.Text = ""
                Label137.Text = ""
            Else
                TextBox42.Tag = MdBuscador.Campo_clave_tablas
                TextBox42.Text = sentFuncion.Descripcion_Tabla("NUMESTADO", "ESTADOMAQUINA", "CODESTADO", MdBuscador.Campo_clave_tablas, Principal.EmpCodigo)
                Label137.Text = sentFuncion.Descripcion_Tabla("RTRIM(DESCRIPCION)", "ESTADOMAQUINA", "CODESTADO", MdBuscador.Campo_clave_tablas, Principal.EmpCodigo)
            End If
            e.Handled = True
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Enter in this last entry box submits the whole machine entry through agregarMaq.
    ''' </summary>
    Private Sub TextBox43_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox43.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If InStr(Principal.StringCadena, Chr(KeyAscii)) = 0 Then KeyAscii = 0
        If KeyAscii = 13 Then
            agregarMaq()
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Checks the three required boxes in order and moves focus to the first one that fails. It
    ''' then rebuilds and rebinds dtMaquina and clears the inputs. Only Text is checked; the Tag
    ''' values set by the lookups are not read here.
    ''' </summary>
    Sub agregarMaq()

        If TextBox40.Text = "" Then
            Mensaje("El codigo ingresado no existe")
            TextBox40.Focus()
            Exit Sub
        End If

        If TextBox41.Text = "" Then
            Mensaje("El Numero ingresado no existe")
            TextBox41.Focus()
            Exit Sub
        End If

        ' OrElse skips the numeric comparison when the box is empty. Comparing with 0 converts the
        ' text to a number, so "0" or "00" also counts as missing.
        If TextBox42.Text = "" OrElse TextBox42.Text = 0 Then
            Mensaje("Ingrese el Estado")
            TextBox42.Focus()
            Exit Sub
        End If

        ' The dataset and grid style are rebuilt before binding, so the grid shows the table as it
        ' stands after that rebuild.
        MakeDataSetMaquina()
        MakeDataStyleMaquina()
        Me.dgMaquina.DataSource = myDataSet.tables("dtMaquina")
        ' When the rebuilt table has no rows, the grid is unbound entirely instead of showing an
        ' empty table.
        If dtMaquina.Rows.Count > 0 Then
        Else
            Me.dgMaquina.DataSource = Nothing
        End If

        ' Clearing happens only after a successful add; each early exit above leaves the typed
        ' values in place.
        LimpiarNuevaMaq()

    End Sub
    ''' <summary>
    ''' Only the Text of the four boxes is reset. The Tag values and Label139 and Label137 keep what
    ''' the last lookup set.
    ''' </summary>
    Sub LimpiarNuevaMaq()
        TextBox40.Text = ""
        TextBox41.Text = ""
        TextBox42.Text = ""
        TextBox43.Text = ""
    End Sub

    ''' <summary>
    ''' Runs after focus has left the box and validation has passed. Any length other than 8 shows
    ''' the message and puts focus back: "1234567" has TextLength 7, so it is rejected. TextLength
    ''' counts every character, not only digits.
    ''' </summary>
    Private Sub TextBox45_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox45.Validated
        If Not (TextBox45.TextLength = 8) Then
            Mensaje("El Número de Timbrado debe tener 8 dígitos")
            TextBox45.Focus()
        End If
    End Sub

End Class
End Namespace
